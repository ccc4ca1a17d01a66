/*
 * Attribute names shared by the chart-drawing Read and Write methods, so both sides use the same
 * spelling.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
    internal class ChartDrawingAttributes
    {
        internal const string fLocksText = "fLocksText";

        internal const string fPublished = "fPublished";

        internal const string macro = "macro";

        internal const string textlink = "textlink";
    }
}
