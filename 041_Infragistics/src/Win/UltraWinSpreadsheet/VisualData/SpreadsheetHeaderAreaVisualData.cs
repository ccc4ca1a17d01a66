using Infragistics.Portable.Runtime;
using Infragistics.Portable.VisualData;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Provides information about the visual element representing the row and column headers of the spreadsheet.
    /// </summary>
    [DontObfuscate]
    public class SpreadsheetHeaderAreaVisualData : SpreadsheetVisualDataBase
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetHeaderAreaVisualData"/> class.
        /// </summary>
        public SpreadsheetHeaderAreaVisualData()
        {
            // Collections start empty, so Serialize only leaves them out when they are empty or
            // set to null.
            this.Items = new SpreadsheetRowColumnVisualDataList();
            this.Shapes = new PrimitiveVisualDataList();
            this.RelativeBounds = RectData.Empty;
        }

        #endregion // Constructor

        #region Properties

        /// <summary>
        /// Gets or sets a <see cref="RectData"/> that provides the area bounds of the row or column headers.
        /// </summary>
        public RectData RelativeBounds { get; set; }

        /// <summary>
        /// Gets or sets a collection of <see cref="SpreadsheetRowColumnVisualData"/> that provides the location and size of the row or column header element.
        /// </summary>
        public SpreadsheetRowColumnVisualDataList Items { get; set; }

        /// <summary>
        /// Gets or sets a collection of visual primitive data that provides the data used to represent additional visual elements such as selection indicators.
        /// </summary>
        public PrimitiveVisualDataList Shapes { get; set; }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Returns a string containing a JSON object representation of the instance.
        /// </summary>
        /// <returns></returns>
        public override string Serialize()
        {
            // Shapes is serialized as a list in the same way as Items, so an empty list leaves
            // "shapes" out.
            return SpreadsheetVisualData.SerializeValues(new string[] { "relativeBounds", "items", "shapes" }, new object[] { this.RelativeBounds, this.Items, this.Shapes });
        }

        #endregion
    }
}
