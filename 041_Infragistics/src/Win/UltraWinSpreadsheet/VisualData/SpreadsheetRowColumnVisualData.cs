using Infragistics.Portable.Runtime;
using Infragistics.Portable.VisualData;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Provides information about a row or column.
    /// </summary>
    [DontObfuscate]
    public class SpreadsheetRowColumnVisualData : SpreadsheetVisualDataBase
    {
        #region Properties

        #region Index

        /// <summary>
        /// Gets or sets the item index.
        /// </summary>
        public int Index { get; set; }

        #endregion // Index

        #region Offset

        /// <summary>
        /// Gets or sets the offset of the row or column.
        /// </summary>
        public double Offset { get; set; }

        #endregion // Offset

        #region Extent

        /// <summary>
        /// Gets or sets the extent (height or width) of the row or column.
        /// </summary>
        public double Extent { get; set; }

        #endregion // Extent

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Returns a string containing a JSON object representation of the instance.
        /// </summary>
        /// <returns></returns>
        public override string Serialize()
        {
            // Index, offset and extent are value types, so all three are always written, even when
            // zero.
            return SpreadsheetVisualData.SerializeValues(new string[] { "index", "offset", "extent" }, new object[] { this.Index, this.Offset, this.Extent });
        }

        #endregion // Methods
    }
}
