/*
 * Builds and configures a horizontal bar chart by reusing the category-chart pipeline and changing
 * only the chart-specific steps. The visualization settings for the left and right value axes are
 * applied to the bottom and top axes, because bars run horizontally. When the widget is a stacked
 * bar chart, the first series is added as an ordinary column series and every later series is
 * stacked onto it. Tooltips are asked to open to the right of the pointer.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.Reveal.Controls.DataVisualization;

namespace Infragistics {
    public class BarChartVisualization : CategoryChartVisualization {
        public BarChartVisualization(string contextId) : base(contextId) { }

        protected override ChartBase CreateChart() {
            Chart = new BarChart(ContextId);
            // Adornment events are attached before the chart is returned, so the base pipeline
            // receives a chart that is already wired.
            HookupAdornerEvents(Chart);

            return Chart;
        }

        /// <summary>
        /// The settings still name left and right axes, but here they set the bottom and top
        /// limits. A null setting writes NaN, so an earlier explicit limit is not kept.
        /// </summary>
        protected override void ApplyCategoryChartSettings(ChartVisualizationSettings settings) {
            var barChart = (BarChart)Chart;

            if (!NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMaxValue))
                barChart.BottomAxisMax = NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMaxValue);
            else
                barChart.BottomAxisMax = double.NaN;

            if (!NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMinValue))
                barChart.BottomAxisMin = NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMinValue);
            else
                barChart.BottomAxisMin = double.NaN;

            barChart.BottomXAxisIsLogarithmic = settings.LeftAxisLogarithmic;

            if (!NativeDataLayerUtility.IsNullDouble(settings.RightAxisMaxValue))
                barChart.TopAxisMax = NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMaxValue);
            else
                barChart.TopAxisMax = double.NaN;

            if (!NativeDataLayerUtility.IsNullDouble(settings.RightAxisMinValue))
                barChart.TopAxisMin = NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMinValue);
            else
                barChart.TopAxisMin = double.NaN;


            barChart.TopXAxisIsLogarithmic = settings.RightAxisLogarithmic;
            
            // Unlike the category version, trendlines are removed here only when the type is None,
            // not also when the chart is stacked.
            if (Settings.TrendlineType == DashboardTrendlineType.None)
            {
                barChart.RemoveAllTrendlines();
            }

            // The 100% stack flag is refreshed only after at least one series exists. Before that,
            // AddSeries sets it when stacking begins.
            if (IsStacked && barChart.GetSeriesCount() > 0) {
                barChart.Stack100ModeEnabled = IsStackMode100Enabled(Settings.IsPercentageDistributed, WidgetWrapper.WidgetType);
            }

            barChart.YAxisLabelHorizontalAlignment = ConvertHorizontalAlignment(settings.YAxisLabelAlignment);
        }

        /// <summary>
        /// Any alignment other than left, center or right falls back to Right, the same result as
        /// an explicit right.
        /// </summary>
        static TextHorizontalAlignment ConvertHorizontalAlignment(DashboardTextAlignment alignment)
        {
            switch (alignment)
            {
                case DashboardTextAlignment.left:
                    return TextHorizontalAlignment.Left;
                case DashboardTextAlignment.center:
                    return TextHorizontalAlignment.Center;
                case DashboardTextAlignment.right:
                    return TextHorizontalAlignment.Right;
            }
            return TextHorizontalAlignment.Right;
        }

        /// <summary>
        /// Clears the bottom and top titles, the bar counterparts of the left and right titles
        /// cleared by the base class.
        /// </summary>
        protected override void ResetCategoryChart() {
            var barChart = (BarChart)Chart;

            IsStacked = false;

            barChart.XAxisBottomTitle = null;
            barChart.XAxisTopTitle = null;
        }

        protected override void AddSeries(double[] data, object[] labels, string key, string title, int color, int strokeColor, float strokeWidth)
        {
            var visType = WidgetWrapper.WidgetType;

            IsStacked = (visType == VisualizationType.StackedBarChart);

            var barChart = (BarChart) Chart;

            // With three series in a StackedBarChart, the first goes through AddSeries as a
            // Column. The second and third are stacked onto the key of series 0.
            if (IsStacked && barChart.GetSeriesCount() > 0) {
                barChart.Stack100ModeEnabled = IsStackMode100Enabled(Settings.IsPercentageDistributed, visType);
                barChart.AddStackWithValuesTo(barChart.GetSeriesKeyAt(0), data, ColorUtility.ConvertToNative(color), title, key, ColorUtility.ConvertToNative(strokeColor), strokeWidth);
            } else {
                barChart.AddSeries(data, labels, CategoryDataItemType.Column, ColorUtility.ConvertToNative(color), YAxisLocation.Left, false, title, key, ColorUtility.ConvertToNative(strokeColor), strokeWidth);
            }
        }

        protected override CPPopupPosition ToolTipPreferredPopupLocation() {
            return CPPopupPosition.Right;
        }
    }
}
