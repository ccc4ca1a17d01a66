/*
 * Holds XML attribute names for chart markup as compile-time string constants, so code that reads
 * or writes chart elements can share one spelling of each name. The class has no instances, state
 * or behaviour of its own.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    /// <summary>
    /// Each constant's value is identical to its identifier. Changing a string changes the
    /// attribute name everywhere the constant is used, while renaming only the identifier leaves
    /// the XML name unchanged.
    /// </summary>
    internal class ChartAttributes
    {
        internal const string alignWithMargins = "alignWithMargins";
        internal const string b = "b";
        internal const string blackAndWhite = "blackAndWhite";
        internal const string copies = "copies";
        internal const string differentFirst = "differentFirst";
        internal const string differentOddEven = "differentOddEven";
        internal const string draft = "draft";
        internal const string firstPageNumber = "firstPageNumber";
        internal const string footer = "footer";
        internal const string formatCode = "formatCode";
        internal const string header = "header";
        internal const string horizontalDpi = "horizontalDpi";
        internal const string idx = "idx";
        internal const string l = "l";
        internal const string orientation = "orientation";
        internal const string paperSize = "paperSize";
        internal const string r = "r";
        internal const string sourceLinked = "sourceLinked";
        internal const string t = "t";
        internal const string uri = "uri";
        internal const string useFirstPageNumber = "useFirstPageNumber";
        internal const string val = "val";
        internal const string verticalDpi = "verticalDpi";
    }
}
