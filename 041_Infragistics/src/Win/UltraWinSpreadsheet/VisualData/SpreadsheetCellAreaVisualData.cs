using Infragistics.Portable.Runtime;
using Infragistics.Portable.VisualData;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Provides information about the visual element representing a group of cells in the spreadsheet.
    /// </summary>
    [DontObfuscate]
    public class SpreadsheetCellAreaVisualData : SpreadsheetVisualDataBase
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCellAreaVisualData"/> class.
        /// </summary>
        public SpreadsheetCellAreaVisualData()
        {
            // Rows and Columns start empty; empty lists are left out of the output because
            // SerializeItems returns null for them.
            this.Rows = new SpreadsheetRowColumnVisualDataList();
            this.Columns = new SpreadsheetRowColumnVisualDataList();
            this.Shapes = new PrimitiveVisualDataList();
            this.RelativeBounds = RectData.Empty;
        }

        #endregion // Constructor

        #region Properties

        /// <summary>
        /// Gets or sets a <see cref="RectData" /> instance that provides the area bounds of the group of cells.
        /// </summary>
        public RectData RelativeBounds { get; set; }

        /// <summary>
        /// Gets or sets a collection of <see cref="SpreadsheetRowColumnVisualData"/> that provides information about the row column items being represented in the visual element of the cells.
        /// </summary>
        public SpreadsheetRowColumnVisualDataList Columns { get; set; }

        /// <summary>
        /// Gets or sets a collection of <see cref="SpreadsheetRowColumnVisualData"/> that provides information about the row column items being represented in the visual element of the cells.
        /// </summary>
        public SpreadsheetRowColumnVisualDataList Rows { get; set; }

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
            // Shapes is serialized as a list in the same way as Rows and Columns, so an empty list
            // leaves "shapes" out.
            return SpreadsheetVisualData.SerializeValues(new string[] { "relativeBounds", "columns", "rows", "shapes" }, new object[] { this.RelativeBounds, this.Columns, this.Rows, this.Shapes });
        }

        #endregion // Methods
    }
}
