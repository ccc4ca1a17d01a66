#region Using directives

using Infragistics.Portable.VisualData;

#endregion // Using directives

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Provides the base class for different types of visual data.
    /// </summary>
    /// <seealso cref="SpreadsheetHeaderAreaVisualData"/>
    /// <seealso cref="SpreadsheetCellAreaVisualData"/>
    /// <seealso cref="SpreadsheetRowColumnVisualData"/>
    /// <seealso cref="SpreadsheetTabItemAreaVisualData"/>
    /// <seealso cref="SpreadsheetTabVisualData"/>
    public abstract class SpreadsheetVisualDataBase : IVisualData
    {
        /// <summary>
        /// Returns a string containing a JSON object representation of the instance.
        /// </summary>
        /// <returns></returns>
        public abstract string Serialize();
    }
}
