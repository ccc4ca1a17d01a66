/*
 * Lists spreadsheet drawing attribute names as string constants whose values match their
 * identifiers, giving callers one shared spelling for each name.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.SpreadsheetDrawing
{
    internal class SpreadsheetDrawingAttributes
    {
        internal const string editAs = "editAs";
        internal const string fLocksText = "fLocksText";
        internal const string fLocksWithSheet = "fLocksWithSheet";
        internal const string fPrintsWithSheet = "fPrintsWithSheet";
        internal const string fPublished = "fPublished";
        internal const string macro = "macro";
        internal const string textlink = "textlink";
    }
}
