/*
 * Holds one shared constant, the "xdr" namespace prefix, so callers use a single spelling of it.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics;
using Drawing = System.Drawing;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.SpreadsheetDrawing
{
    internal class DMLSpreadsheetDrawingUtils
    {
        public const string NamespacePrefix = "xdr";
    }
}
