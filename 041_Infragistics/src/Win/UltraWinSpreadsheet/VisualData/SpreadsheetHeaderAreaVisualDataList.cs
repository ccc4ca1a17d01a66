using System.Collections.Generic;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Represents a collection of <see cref="SpreadsheetHeaderAreaVisualData"/> objects in an <see cref="SpreadsheetVisualData"/> instance.
    /// </summary>
    [DontObfuscate]
    public class SpreadsheetHeaderAreaVisualDataList : List<SpreadsheetHeaderAreaVisualData>
    {
    }
}
