/*
 * Names capabilities a data source lacks as string keys and records them in a CPDictionary that
 * acts as a set. Only the presence of a key matters, and every stored value is the empty string.
 */
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics.Reveal.Core
{
    public class Disabilities
    {
        public static readonly string Queries = "Queries";

        public static readonly string Sorting = "Sorting";

        public static readonly string ScalarSubQueryForFilters = "ScalarSubQueryForFilters";

        public static readonly string TableSubQueryForFilters = "TableSubQueryForFilters";

        public static readonly string PostSummarizationFilters = "PostSummarizationFilters";


        /// <summary>
        /// Each aggregation type gets its own key, so several types can be marked unavailable side
        /// by side.
        /// </summary>
        public static string AggregationTypeDisability(DashboardAggregationType aggregationType)
        { 
            return "AggregationType_" + DashboardEnumSerialization.WriteAggregationType(aggregationType); 
        }

        public static void AddDisability(CPDictionary disabilities, string disability)
        {
            // Assigning through the indexer makes adding the same key twice harmless instead of
            // throwing.
            disabilities[disability] = "";
        }

        public static void AddAggregationTypeDisability(CPDictionary disabilities, DashboardAggregationType aggregationType)
        {
            AddDisability(disabilities, AggregationTypeDisability(aggregationType));
        }
    }
}
