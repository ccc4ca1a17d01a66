using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.Reveal.E2Adapter.XmlaPretender
{
    /// <summary>
    /// Settings for one data source item. LoadData, level creation and InitializeDataSpec use them
    /// to turn the virtual date field into real range and granularity columns.
    /// </summary>
    public class DateHandlingProperties
    {
        // The field is the date field name in the UI
        public string DateFieldName { get; set; }

        // The column name of the begin date
        public string RangeStartFieldName { get; set; }

        // True if the begin date is inclusive
        public bool RangeStartInclusive { get; set; }

        // The column name of the end date
        public string RangeEndFieldName { get; set; }

        // True if the end date is inclusive
        public bool RangeEndInclusive { get; set; }

        // The column name of the time granularity, e.g. "Year", "Month"
        public string TimeGranularityFieldName { get; set; }

        // Granularity value to match
        public CPDictionary GranularityForAggregation { get; set; }
    }
}
