namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Contains attribute names for elements of the Chart Style namespace.
    /// </summary>
    internal class ChartStyleAttributes
    {
        /// <summary>
        /// Unqualified attribute names, compared against the result of GetStrictQualifiedName when
        /// attributes are read.
        /// </summary>
        internal const string id = "id";
        internal const string idx = "idx";
        internal const string meth = "meth";
        internal const string mods = "mods";
        internal const string size = "size";
        internal const string symbol = "symbol";
        internal const string val = "val";
    }
}
