/*
 * Reads the current worksheet from an Excel 2003 load manager's context stack, and returns null
 * when the stack holds none.
 */
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSB;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8 {
internal static class CFUtils {
 public static Worksheet GetWorksheet(WorkbookLoadManagerExcel2003 loadManager, bool assert = true) {
 var ws = loadManager.ContextStack.Get<Worksheet>();
 if (ws == null)		return null;
 return ws;				}

			}



}
