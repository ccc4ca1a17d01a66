/*
 * Lists the sizes a visualization can be given and every visualization kind, covering charts,
 * gauges, grids, maps, scripts and text.
 */
namespace Infragistics
{
    public enum VisualizationSizeSpecification
    {
        /// <summary>
        /// Sizes are declared from smallest to largest, so ExtraExtraSmall is 0 and ExtraLarge is
        /// 5.
        /// </summary>
        ExtraExtraSmall,
        ExtraSmall,
        Small,
        Medium,
        Large,
        ExtraLarge
    }

    public enum VisualizationType
    {
        /// <summary>
        /// No values are set explicitly, so each member's number is its declaration position, and
        /// inserting one shifts all later members.
        /// </summary>
        AreaChart,
        BarChart,
        BubbleChart,
        CandlestickChart,
        ColumnChart,
        CompositeChart,
        DoughnutChart,
        FunnelChart,
        LineChart,
        OHLC_Chart,
        PieChart,
        PolarLineChart,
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
        Grid,
        TreeMap,
        Image,
        JSExtension,
        Map,
        HeatMap,
        SingleRow,
        RawData,
        Indicator,
        IndicatorTarget,
        Pivot,
        Sparkline,
        TextBox,
        ScriptR,
        ScriptPython,
        ChoroplethMap,
        ScatterMap,
        TimeSeriesChart
    }
}
