/*
 * Declares the SDK's shared vocabulary: enums for chart kinds, data and column types, date
 * aggregation, number and date-filter settings, filter kinds, localization targets, map imagery
 * and menu placement, plus a linking callback. The nested Data namespace adds interfaces through
 * which host code supplies credentials, in-memory rows and schemas, or a replacement data source
 * item. No member here has a body, so all behavior comes from implementers.
 */
namespace Reveal.Sdk
{
	using Infragistics.ReportPlus.DataLayer;
    using System.Collections.Generic;
    using System.IO;

    /// <summary>
    /// Members take implicit values from 0 in declaration order (Pivot 0, Grid 1, AreaChart 2), so
    /// inserting or reordering one shifts every later value wherever these are stored as integers.
    /// </summary>
    public enum RVChartType
    {
        Pivot,
        Grid,
        AreaChart,
        BarChart,
        BubbleChart,
        CandlestickChart,
        ColumnChart,
        ComboChart,
        DoughnutChart,
        FunnelChart,
        LineChart,
        OHLC_Chart,
        PieChart,
        RadialLineChart,
        ScatterChart,
        SplineChart,
        SplineAreaChart,
        StackedAreaChart,
        StackedBarChart,
        StackedColumnChart,
        StepAreaChart,
        StepLineChart,
        RadialGauge,
        BulletGraph,
        LinearGauge,
        LabelGauge,
        TreeMap,
        Image,
        DIY,
        TextView,
        Indicator,
        IndicatorTarget,
        Sparkline,
        TextBox,
        Choropleth,
        ScatterMap,
        TimeSeriesChart,
        ScriptPython,
        ScriptR
    }

    /// <summary>
    /// Order differs from RVSchemaColumnType: here Date is 2 and DateTime 3, there DateTime is 2
    /// and Date 3, so an integer cast between the two swaps them.
    /// </summary>
    public enum RVDashboardDataType
    {
        String,
        Number,
        Date,
        DateTime,
        Time
    }

    /// <summary>
    /// Listed from coarsest to finest unit, Year 0 through Minute 5.
    /// </summary>
    public enum RVDashboardDateAggregationType
    {
        Year,
        Quarter,
        Month,
        Day,
        Hour,
        Minute,
    }

    /// <summary>
    /// Empty is 0, so an unset field of this type reads as Empty.
    /// </summary>
    public enum RVDashboardNegativeFormatType
    {
        Empty,
        MinusSign,
        Parenthesis,
    }

    /// <summary>
    /// None is 0, so default(RVDashboardNumberFormattingType) is None.
    /// </summary>
    public enum RVDashboardNumberFormattingType
    {
        None,
        Number,
        Percent,
        Currency,
    }

    public enum RVDateFilterType
    {
        AllTime,
        CustomRange,
        LastWeek,
        LastMonth,
        LastYear,
        YearToDate,
        QuarterToDate,
        MonthToDate,
        Yesterday,
        Today,
        ThisMonth,
        ThisQuarter,
        ThisYear,
        PreviousMonth,
        PreviousQuarter,
        PreviousYear,
        NextMonth,
        NextQuarter,
        NextYear,
        TrailingTwelveMonths,
    }

    public delegate void VisualizationLinkingCallback(string dashdboardId, Stream dashboard);

    /// <summary>
    /// AllValues is 0 and is therefore the default filter type.
    /// </summary>
    public enum RVFilterType
    {
        AllValues,
        FilterEmptyValues,
        SelectedValues,
        FilterByRule,
    }

    public enum RVLocalizationElementType
    {
        DashboardTitle,
        DashboardFilterTitle,
        VisualizationTitle,
        FieldLabel,
        SummarizationFieldLabel,
    }

    public enum RVMapImageryType
    {
        Esri,
        Bing,
        MapBox,
        OpenStreetMap,
    }

    public enum RVMenuLocation
    {
        Dashboard,
        Visualization,
    }

    public enum RVSchemaColumnType
    {
        Text,
        Number,
        DateTime,
        Date,
        Time
    }
    namespace Data
    {
        using System.Threading.Tasks;

        public interface IRVAuthenticationProvider
        {
            /// <summary>
            /// Asynchronous, so implementers can await I/O while resolving the credential for the
            /// given data source.
            /// </summary>
            Task<IRVDataSourceCredential> ResolveCredentialsAsync(RVDashboardDataSource dataSource);
        }

        public interface IRVDataProvider
        {

            Task<IRVInMemoryData> GetData(RVInMemoryDataSourceItem dataSourceItem);
        }

        public interface IRVDataSourceProvider
        {
            /// <summary>
            /// Ability to change dataSource for this specific <see cref="RVDataSourceItem"/>
            /// </summary>
            /// <param name="dataSourceItem">Current active DataSource</param>
            Task<RVDataSourceItem> ChangeDataSourceItemAsync(RVDataSourceItem dataSourceItem);
        }

        public delegate bool RVDataSourceItemsFilter(RVDataSourceItem dataSourceItem);

        /// <summary>
        /// Data object used in Custom Data Provider
        /// </summary>
        public interface IRVInMemoryData
        {
            /// <summary>
            /// Rows come back as nested sequences of untyped objects, with the columns described
            /// separately by GetSchema.
            /// </summary>
            IEnumerable<IEnumerable<object>> GetData();
            IEnumerable<RVSchemaColumn> GetSchema();
        }

        /// <summary>
        /// Unlike IRVInMemoryData, both calls are synchronous and use the DataLayer types
        /// IInMemoryDataIterator and TableSchemaColumn rather than RVSchemaColumn.
        /// </summary>
        public interface IRVInMemoryDataProvider
        {
            /// <summary>
            /// Data
            /// </summary>
            IInMemoryDataIterator GetDataIterator();

            /// <summary>
            /// Columns
            /// </summary>
            List<TableSchemaColumn> GetTableSchema();
        }
    }
}
