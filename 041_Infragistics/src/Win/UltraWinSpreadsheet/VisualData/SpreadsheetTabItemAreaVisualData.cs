using Infragistics.Portable.Runtime;
using Infragistics.Portable.VisualData;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Provides information about the visual element representing the spreadsheet tabs.
    /// </summary>
    [DontObfuscate]
    public class SpreadsheetTabItemAreaVisualData : SpreadsheetVisualDataBase
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetTabItemAreaVisualData"/> class.
        /// </summary>
        public SpreadsheetTabItemAreaVisualData()
        {
            // Tabs starts empty; an empty Tabs list is omitted from the output.
            this.Tabs = new SpreadsheetTabVisualDataList();
            this.RelativeBounds = RectData.Empty;
        }

        #endregion // Constructor

        #region Properties

        /// <summary>
        /// Gets or sets the bounds of the area of the spreadsheet tab items, relative to the spreadsheet.
        /// </summary>
        public RectData RelativeBounds { get; set; }

        /// <summary>
        /// Gets or sets the collection of <see cref="SpreadsheetTabVisualData"/> objects that provide the data used to represent the tabs in the spreadsheet.
        /// </summary>
        public SpreadsheetTabVisualDataList Tabs { get; set; }

        #endregion // Properties

        #region Base Class Overrides

        /// <summary>
        /// Returns a string containing a JSON object representation of the instance.
        /// </summary>
        /// <returns></returns>
        public override string Serialize()
        {
            // RelativeBounds defaults to RectData.Empty, so it is written even before any bounds
            // are assigned.
            return SpreadsheetVisualData.SerializeValues(new string[] { "relativeBounds", "tabs" }, new object[] { this.RelativeBounds, this.Tabs });
        }

        #endregion // Base Class Overrides
    }
}
