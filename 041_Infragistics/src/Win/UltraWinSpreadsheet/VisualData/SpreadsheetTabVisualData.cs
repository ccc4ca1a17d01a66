using Infragistics.Portable.Runtime;
using Infragistics.Portable.VisualData;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Provides information about a tab of the spreadsheet.
    /// </summary>
    [DontObfuscate]
    public class SpreadsheetTabVisualData : SpreadsheetVisualDataBase
    {
        #region Properties

        /// <summary>
        /// Gets or sets the index of the spreadsheet that's represented by the current <b>SpreadsheetTabVisualData</b> instance.
        /// </summary>
        public int SheetIndex { get; set; }

        /// <summary>
        /// Gets or sets a <see cref="ColorData" /> instance that provides the color of the tab.
        /// </summary>
        public ColorData Color { get; set; }

        /// <summary>
        /// Gets or sets a boolean value that indicates whether the tab represents the active spreadsheet.
        /// </summary>
        public bool IsActive { get; set; }

        /// <summary>
        /// Gets or sets a boolean value that indicates whether the visual element is representing a name being edited.
        /// </summary>
        public bool IsEditing { get; set; }

        /// <summary>
        /// Gets or sets a boolean value that indicates whether the spreadsheet is protected.
        /// </summary>
        public bool IsProtected { get; set; }

        /// <summary>
        /// Gets or sets a boolean value that indicates whether the spreadsheet is selected.
        /// </summary>
        public bool IsSelected { get; set; }

        /// <summary>
        /// Gets or sets the bounds of the tab.
        /// </summary>
        public RectData RelativeBounds { get; set; }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Returns a string containing a JSON object representation of the instance.
        /// </summary>
        /// <returns></returns>
        public override string Serialize()
        {
            // Color may be null and is then omitted. The bool and int members are always present.
            return SpreadsheetVisualData.SerializeValues(new string[] { "relativeBounds", "sheetIndex", "color", "isActive", "isEditing", "isProtected", "isSelected" }, new object[] { this.RelativeBounds, this.SheetIndex, this.Color, this.IsActive, this.IsEditing, this.IsProtected, this.IsSelected });
        }

        #endregion // Methods
    }
}
