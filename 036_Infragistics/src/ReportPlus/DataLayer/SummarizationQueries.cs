/*
 * Holds the queries for one summarization: the main query, separate total column, total row and
 * grand total queries, and an error.
 */
namespace Infragistics.ReportPlus.DataLayer
{
    public class SummarizationQueries
    {
        public IQuery SummarizationQuery { get; set; }
        public IQuery TotalColumnQuery { get; set; }
        public IQuery TotalRowQuery { get; set; }
        public IQuery GrandTotalCellsQuery { get; set; }
        public bool PostFiltersMissing { get; set; }
        public ReportPlusError Error { get; set; }
    }
}
