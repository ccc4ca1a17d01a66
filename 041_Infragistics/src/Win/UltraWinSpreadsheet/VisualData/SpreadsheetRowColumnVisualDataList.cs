/*
 * Named list of row or column visual data; it adds nothing to List.
 */
using Infragistics.Portable.Runtime;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    [DontObfuscate]
    public class SpreadsheetRowColumnVisualDataList : List<SpreadsheetRowColumnVisualData>
    {
    }
}
