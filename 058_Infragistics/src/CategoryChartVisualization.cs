/*
 * Turns the columns of a widget's data table into series on a category chart or bar chart, and
 * also renders forecast, range and outlier columns and trendlines. The base pipeline calls the
 * Process*Column overrides. Each one picks a colour and passes it to AddSeries, which also records
 * in IsStacked whether the widget type is a stacked one. IsStacked then decides whether trendlines
 * are drawn or removed, whether 100% stacking is applied, and how tooltips are built.
 * ResetVisualization clears that flag and the axis titles. Tooltip positions are pinned vertically
 * or horizontally depending on the widget type.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.Reveal.Controls.Gauges;
using Infragistics.Reveal.Controls.DataVisualization;

namespace Infragistics {
    public class CategoryChartVisualization : ChartBaseVisualization {
        /// <summary>
        /// Set on every AddSeries call and cleared by ResetCategoryChart. Trendline, settings and
        /// tooltip code read it, so its value reflects the most recently added series.
        /// </summary>
        protected bool IsStacked;

        public CategoryChartVisualization(string contextId) : base(contextId) { }

        protected override ChartBase CreateChart() {
            Chart = new CategoryChart(ContextId);
            HookupAdornerEvents(Chart);

            return Chart;
        }

        // -------------------------------------------------------------------------------------------------------------

        protected virtual void ApplyCategoryChartSettings(ChartVisualizationSettings settings) {
            // The cast assumes Chart was built by this class's CreateChart. Subclasses that build
            // a different chart override this method.
            var categoryChart = (CategoryChart)Chart;

            if (!NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMaxValue))
                categoryChart.LeftAxisMax = NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMaxValue);
            else
                categoryChart.LeftAxisMax = double.NaN;

            if (!NativeDataLayerUtility.IsNullDouble(settings.LeftAxisMinValue))
                categoryChart.LeftAxisMin = NativeDataLayerUtility.UnwrapDouble(settings.LeftAxisMinValue);
            else
                categoryChart.LeftAxisMin = double.NaN;

            categoryChart.YAxisLeftIsLogarithmic = settings.LeftAxisLogarithmic;

            if (!NativeDataLayerUtility.IsNullDouble(settings.RightAxisMaxValue))
                categoryChart.RightAxisMax = NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMaxValue);
            else
                categoryChart.RightAxisMax = double.NaN;

            if (!NativeDataLayerUtility.IsNullDouble(settings.RightAxisMinValue))
                categoryChart.RightAxisMin = NativeDataLayerUtility.UnwrapDouble(settings.RightAxisMinValue);
            else
                categoryChart.RightAxisMin = double.NaN;

            categoryChart.YAxisRightIsLogarithmic = settings.RightAxisLogarithmic;

            // Stacked charts never keep trendlines, which matches SetTrendLine refusing to add
            // them when IsStacked is true.
            if (Settings.TrendlineType == DashboardTrendlineType.None || IsStacked)
            {
                categoryChart.RemoveAllTrendlines();
            }

            // Only updated once series exist. For an empty chart, the flag is set later when
            // AddSeries stacks the second series.
            if (IsStacked && categoryChart.GetSeriesCount() > 0) {
                categoryChart.Stack100ModeEnabled = IsStackMode100Enabled(Settings.IsPercentageDistributed, WidgetWrapper.WidgetType);
            }
        }

        /// <summary>
        /// The base settings are applied first, and the category-specific axis limits then override
        /// any matching values.
        /// </summary>
        public override void ApplyChartSettings(ChartVisualizationSettings settings) {
            base.ApplyChartSettings(settings);
            ApplyCategoryChartSettings(settings);
        }

        protected virtual void ResetCategoryChart() {
            var categoryChart = (CategoryChart)Chart;
            IsStacked = false;

            categoryChart.YAxisLeftTitle = null;
            categoryChart.YAxisRightTitle = null;
        }

        /// <summary>
        /// The base reset runs first, and then the stacking state and axis titles are cleared.
        /// </summary>
        public override void ResetVisualization(bool hard) {
            base.ResetVisualization(hard);
            ResetCategoryChart();
        }

        // -------------------------------------------------------------------------------------------------------------

        protected override void ProcessColumn(double[] data, object[] labels, string key, string title, int index)
        {
            // The default colour comes from the series index. It may be replaced by a colour that
            // the widget delegate resolves from the series name and label.
            int brush = ResolveBrushForSeriesIndex(index);
            var defaultColor = NativeColorUtility.ConvertIntToNativeColor(brush);

            var visSettings = WidgetWrapper.Widget;

            // A key with a newline carries a series name and a label. Only a key of exactly two
            // parts is used, and its second part is replaced by the last segment of the title
            // split on the grouping separator. For example, a title that splits into A and B gives
            // the label B.
            if (key.Contains("\n")) {
                var keys = NativeStringUtility.Split(key, "\n");
                var titles = NativeStringUtility.Split(title, WidgetWrapper.WidgetDelegate.CategoryGroupingSeparator);

                if (keys.Length == 2) {
                    keys[1] = titles[titles.Length - 1];
                    var seriesName = keys[0];
                    var serieLabel = keys[1];

                    // serie
                    brush = NativeColorUtility.ConvertNativeColorToInt(WidgetWrapper.WidgetDelegate.GetColorForSeries((Widget)visSettings, defaultColor, serieLabel, seriesName));
                }
            } else if (key.Equals(title)) {
                //when series name is empty
                brush = NativeColorUtility.ConvertNativeColorToInt(WidgetWrapper.WidgetDelegate.GetColorForSeries(visSettings, defaultColor, key, title));
            } else {
                // When the title is shorter than the key, the title alone is used as the label and
                // no series name is passed. In all other cases the default brush stays.
                if (title.Length < key.Length) {
                    // label
                    brush = NativeColorUtility.ConvertNativeColorToInt(WidgetWrapper.WidgetDelegate.GetColorForSeries(visSettings, defaultColor, title, null));
                }
            }
            // The same colour serves as fill and stroke, with a stroke width of 0.
            ProcessColumnWithColor(data, labels, key, title, index, brush, brush, 0);
        }

        protected override void ProcessForecastColumn(double[] data, object[] labels, string key, string title, int index) {

            // Forecast series use the series colour with alpha set to 150, so they look fainter
            // than the real data.
            int brush = ColorUtility.ApplyAlphaToColor(150, ResolveBrushForSeriesIndex(index));

            // Regression output becomes a line series and gets no trendline. Other forecasts are
            // drawn as columns with an opaque outline of width 1, made from the same colour with
            // alpha 255.
            if (DataSpevelviDex.IsLinearRegressionEnabled(WidgetWrapper.Widget))
                ProcessLinearRegressionColumn(data, labels, key, title, index, brush);
            else
                ProcessColumnWithColor(data, labels, key, title, index, brush, ColorUtility.ApplyAlphaToColor(255, brush), 1);
        }

        /// <summary>
        /// Adds the data as a Line series on the left axis, with the same brush for fill and
        /// stroke. A chart that is neither a CategoryChart nor a BarChart gets nothing.
        /// </summary>
        void ProcessLinearRegressionColumn(double[] data, object[] labels, string key, string title, int index, int color) {
            var brush = ColorUtility.ConvertToNative(color);

            if (Chart is CategoryChart) {
                ((CategoryChart)Chart).AddSeries(data, labels, CategoryDataItemType.Line, brush, YAxisLocation.Left, true, title, key, brush, 0f);
            } else if (Chart is BarChart) {
                ((BarChart)Chart).AddSeries(data, labels, CategoryDataItemType.Line, brush, YAxisLocation.Left, true, title, key, brush, 0f);
            }
        }

        /// <summary>
        /// AddSeries must run before SetTrendLine, because it sets IsStacked, which SetTrendLine
        /// reads.
        /// </summary>
        void ProcessColumnWithColor(double[] data, object[] labels, string key, string title, int index, int color, int strokeColor, float strokeWidth) {
            AddSeries(data, labels, key, title, color, strokeColor, strokeWidth);
            SetTrendLine(key, color);
        }

        protected override void ProcessRangeColumn(double[] lowerData, double[] upperData, object[] labels, string key, string title, int srcSeriesIndex) {
            // Widget types without forecast-range support add nothing.
            if (!VisualizationHelper.IsForecastRangeSupportedInVisualization(WidgetWrapper.WidgetType)) return;

            // The band uses the source series colour at alpha 100, fainter than forecast columns
            // at 150.
            var color = ColorUtility.ApplyAlphaToColor(100, ResolveBrushForSeriesIndex(srcSeriesIndex));

            var data = new CPList();

            {
                // The loop count comes from lowerData, so upperData and labels must have at least
                // as many entries. Each label is cast to string.
                for (int i = 0, c = lowerData.Length; i < c; i++) {
                    data.Add(new ChartRangeData((string)labels[i], lowerData[i], upperData[i]));
                }
            }

            // The chart is given property names instead of values. FixPropertyName adjusts each
            // ChartRangeData name so that the chart can read Lower, Upper and Label from each
            // item.
            var lowerName = NativeReflectorUtility.FixPropertyName(nameof(ChartRangeData.Lower));
            var upperName = NativeReflectorUtility.FixPropertyName(nameof(ChartRangeData.Upper));
            var labelName = NativeReflectorUtility.FixPropertyName(nameof(ChartRangeData.Label));

            // The fill is the faded series colour, and the second brush is the theme's CFMidColor.
            if (Chart is CategoryChart) {
                ((CategoryChart)Chart).AddRangeCategorySeries(data, lowerName, upperName, labelName, RangeCategoryDataItemType.RangeColumn, ColorUtility.ConvertToNative(color), ColorUtility.ConvertToNative(Theme.CFMidColor), YAxisLocation.Left, title, key);
            } else if (Chart is BarChart) {
                ((BarChart)Chart).AddRangeCategorySeries(data, lowerName, upperName, labelName, RangeCategoryDataItemType.RangeColumn, ColorUtility.ConvertToNative(color), ColorUtility.ConvertToNative(Theme.CFMidColor), YAxisLocation.Left, title, key);
            }
        }

        /// <summary>
        /// Outliers ignore the series colour and always use the theme's highlight colour as a
        /// scatter series.
        /// </summary>
        protected override void ProcessOutliersColumn(double[] data, object[] labels, string key, string title, int index) {
            var brush = Theme.HighlightColor;

            if (Chart is CategoryChart) {
                ((CategoryChart)Chart).AddSeries(data, labels, CategoryDataItemType.Scatter, ColorUtility.ConvertToNative(brush), YAxisLocation.Left, title, key);
            } else if (Chart is BarChart) {
                ((BarChart)Chart).AddSeries(data, labels, CategoryDataItemType.Scatter, ColorUtility.ConvertToNative(brush), YAxisLocation.Left, title, key);
            }
        }

        /// <summary>
        /// The base behaviour runs first. A trendline is added only when a type is chosen and the
        /// chart is not stacked.
        /// </summary>
        protected override void SetTrendLine(String seriesKey, int brush) {
            base.SetTrendLine(seriesKey, brush);

            var trendlineType = Settings.TrendlineType;

            if (trendlineType != DashboardTrendlineType.None && !IsStacked) {
                // The trendline colour is derived from the series colour with DarkenColor at 0.2,
                // so it stands apart from its series.
                brush = ColorUtility.DarkenColor(brush, 0.2);

                ((CategoryChartBase)Chart).AddTrendline(seriesKey, VisualizationHelper.ResolveTrendlineType(trendlineType), ColorUtility.ConvertToNative(brush));
            }
        }

        /// <summary>
        /// The cast requires a CategoryChart, so BarChart overrides this method.
        /// </summary>
        protected virtual void AddSeries(double[] data, object[] labels, string key, string title, int color, int strokeColor, float strokeWidth)
        {
            var visType = WidgetWrapper.WidgetType;

            // StackedBarChart is not listed here, because BarChartVisualization sets IsStacked for
            // that case.
            IsStacked = (visType == VisualizationType.StackedAreaChart || visType == VisualizationType.StackedColumnChart);

            var categoryChart = (CategoryChart)Chart;

            // Once a first series exists in a stacked chart, every later series is stacked onto
            // the key of series 0 instead of being added alone.
            if (IsStacked && categoryChart.GetSeriesCount() > 0) {
                categoryChart.Stack100ModeEnabled = IsStackMode100Enabled(Settings.IsPercentageDistributed, visType);
                categoryChart.AddStackWithValuesTo(categoryChart.GetSeriesKeyAt(0), data, ColorUtility.ConvertToNative(color), title, key, ColorUtility.ConvertToNative(strokeColor), strokeWidth);
            } else {
                // Column is the default. It covers ColumnChart, the first StackedColumnChart
                // series and any type not listed. The first StackedAreaChart series becomes an
                // Area.
                var categoryType = CategoryDataItemType.Column;
                if (visType == VisualizationType.AreaChart || visType == VisualizationType.StackedAreaChart) {
                    categoryType = CategoryDataItemType.Area;
                } else if (visType == VisualizationType.LineChart) {
                    categoryType = CategoryDataItemType.Line;
                } else if (visType == VisualizationType.SplineChart) {
                    categoryType = CategoryDataItemType.Spline;
                } else if (visType == VisualizationType.SplineAreaChart) {
                    categoryType = CategoryDataItemType.SplineArea;
                } else if (visType == VisualizationType.StepLineChart) {
                    categoryType = CategoryDataItemType.StepLine;
                } else if (visType == VisualizationType.StepAreaChart) {
                    categoryType = CategoryDataItemType.StepArea;
                }

                categoryChart.AddSeries(data, labels, categoryType, ColorUtility.ConvertToNative(color), YAxisLocation.Left, false, title, key, ColorUtility.ConvertToNative(strokeColor), strokeWidth);
            }

        }

        /// <summary>
        /// Only the three stacked types can use 100% mode. Every other type returns false.
        /// </summary>
        protected bool IsStackMode100Enabled(bool? isPercentageDistributed, VisualizationType visType)
        {
            if (visType == VisualizationType.StackedAreaChart || 
                visType == VisualizationType.StackedColumnChart || 
                visType == VisualizationType.StackedBarChart)
            {
                // When no preference is stored, only StackedAreaChart defaults to 100%. For
                // example, a StackedColumnChart with a null setting gives false, while an explicit
                // true gives true.
                if (NativeDataLayerUtility.IsNullBool(isPercentageDistributed))
                    return visType == VisualizationType.StackedAreaChart;
                else
                    return NativeDataLayerUtility.ToBoolean(isPercentageDistributed);
            }
            return false;
        }

        // -------------------------------------------------------------------------------------------------------------

        protected override CPList ExtractToolTipInfo(object tooltipsObject) {

            // Composite charts that have a line chart in either slot get the same per-item tooltip
            // list as stacked charts.
            bool isLineTypeCompositeChart = (Settings.ChartType == DashboardChartType.CompositeChart && ((Settings.CompositeChartType1 == DashboardChartType.LineChart || Settings.CompositeChartType2 == DashboardChartType.LineChart)));

            // Simple charts use the base tooltip list and then add totals.
            if (!IsStacked && !isLineTypeCompositeChart) {
                CPList toolTips = base.ExtractToolTipInfo(tooltipsObject);
                AddTotalToTooltips(tooltipsObject, toolTips);
                return toolTips;
            } else {
                // A tooltip object that is not a non-empty CPList returns null.
                if (tooltipsObject is CPList) {
                    CPList typedTooltips = (CPList)tooltipsObject;

                    if (typedTooltips.Count > 0) {
                        CPList staticList = new CPList();

                        for (int i = 0; i < typedTooltips.Count; i++) {
                            TooltipItem typedTooltip = (TooltipItem)typedTooltips[i];

                            // handling spacer
                            if (typedTooltip.isSpacer) {
                                // Spacer entries become popup spacers and skip the label and value
                                // lookup.
                                staticList.Add(new CPPopupListItemSpacer(ContextId));
                                continue;
                            }

                            String seriesKey = typedTooltip.seriesKey;
                            // When the series key does not match a data column, the title is tried
                            // instead, and seriesKey becomes the title even if that lookup also
                            // fails.
                            int columnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(WidgetWrapper.Data, typedTooltip.seriesKey);
                            if (columnIndex == -1) {
                                columnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(WidgetWrapper.Data, typedTooltip.title);
                                seriesKey = typedTooltip.title;
                            }
                            // Falls back to the key when there is no matching column or the column
                            // has a null label.
                            String label = columnIndex >= 0 ? WidgetWrapper.Data.Table.GetColumn(columnIndex).Label : seriesKey;

                            if (label == null)
                                label = seriesKey;

                            // Without a matching column the value stays null, unless 100% mode
                            // adds a percentage.
                            String value = columnIndex >= 0 ? DataTableResultHelper.GetCellFormattedValue(WidgetWrapper.Data, typedTooltip.index, columnIndex) : null;

                            // In 100% mode the percentage follows the value, so a value "42" with
                            // percentage p reads "42 (p)", and a null value gives " (p)".
                            if (IsStackMode100Enabled(Settings.IsPercentageDistributed, WidgetWrapper.WidgetType)) {
                                value = ((value == null) ? "" : value) + " (" + typedTooltip.percentage + ")";
                            }

                            // When a category action exists, each item carries its row index and
                            // series key. Choosing the item calls LinkDashboard with those two
                            // values and returns true.
                            if (CategoryAction != null) {
                                DashboardLinkData linkData = new DashboardLinkData(typedTooltip.index, seriesKey);
                                staticList.Add(new TooltipPopupItem(ContextId, label, value, typedTooltip.color, linkData, new CancellableObjectBlock((action) => {
                                    DashboardLinkData linkDataTyped = (DashboardLinkData)action;
                                    LinkDashboard(CategoryAction, WidgetWrapper.Widget.ActionsModel.Trigger, WidgetWrapper.Data, WidgetWrapper.Widget.VisualizationDataSpec, linkDataTyped.Index, linkDataTyped.Title);
                                    return true;
                                }), ChartsUtility.GetIconShape(typedTooltip.seriesType)));
                            } else {
                                staticList.Add(new TooltipPopupItem(ContextId, label, value, typedTooltip.color, null, null, ChartsUtility.GetIconShape(typedTooltip.seriesType)));
                            }
                        }
                        // Totals are added after the per-series items, on both paths.
                        AddTotalToTooltips(tooltipsObject, staticList);
                        return staticList;
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// The primary and secondary tooltips share one routine and pass opposite values of its
        /// last flag.
        /// </summary>
        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y) {
            return GetOriginPoint(tooltipsObject, x, y, false);
        }

        protected override NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y) {
            return GetOriginPoint(tooltipsObject, x, y, true);
        }

        /// <summary>
        /// The point is pinned to the tooltip items according to the widget type. The third
        /// argument is true for the primary tooltip.
        /// </summary>
        protected NativePoint GetOriginPoint(object tooltipsObject, double x, double y, bool isSecondary) {
            if (tooltipsObject is CPList) {
                CPList typedTooltips = (CPList)tooltipsObject;

                if (typedTooltips.Count > 0) {
                    VisualizationType visType = WidgetWrapper.WidgetType;
                    switch (visType) {
                        // For composites, a line-like type in slot 1 is checked first and then
                        // slot 2. Either match uses the same call as column charts. Otherwise the
                        // line-style call is used.
                        case VisualizationType.CompositeChart:
                        {
                           
                            DashboardChartType compositeType = Settings.CompositeChartType1;
                            if (compositeType == DashboardChartType.LineChart || compositeType == DashboardChartType.SplineChart || compositeType == DashboardChartType.SplineAreaChart
                                || compositeType == DashboardChartType.StepLineChart)
                            {
                                return GetVerticallyPinnedTooltipPoint(typedTooltips, true, !isSecondary);
                            }
                            compositeType = Settings.CompositeChartType2;
                            if (compositeType == DashboardChartType.LineChart || compositeType == DashboardChartType.SplineChart || compositeType == DashboardChartType.SplineAreaChart
                                || compositeType == DashboardChartType.StepLineChart)
                            {
                                return GetVerticallyPinnedTooltipPoint(typedTooltips, true, !isSecondary);
                            }
                            return GetVerticallyPinnedTooltipPoint(typedTooltips, false, !isSecondary);
                        }
                        case VisualizationType.ColumnChart:
                        case VisualizationType.OHLC_Chart:
                        case VisualizationType.CandlestickChart:
                        case VisualizationType.StackedColumnChart:
                        case VisualizationType.HistogramChart:
                            return GetVerticallyPinnedTooltipPoint(typedTooltips, true, !isSecondary);

                        // Bar types are the only ones pinned horizontally.
                        case VisualizationType.BarChart:
                        case VisualizationType.StackedBarChart:
                            return GetHorizontallyPinnedTooltipPoint(typedTooltips, true, !isSecondary);

                        case VisualizationType.LineChart:
                        case VisualizationType.StackedAreaChart:
                        case VisualizationType.AreaChart:
                        case VisualizationType.BubbleChart:
                        case VisualizationType.FunnelChart:
                        case VisualizationType.DoughnutChart:
                        default:
                            return GetVerticallyPinnedTooltipPoint(typedTooltips, false, !isSecondary);
                    }                   
                }
            }
            // Without tooltip items, the raw pointer coordinates are used.
            return new NativePoint((float)x, (float)y);
        }
    }

    /// <summary>
    /// A row for range series, read by the chart through the property names resolved in
    /// ProcessRangeColumn.
    /// </summary>
    class ChartRangeData {
        public double Lower { get; set; }

        public double Upper { get; set; }

        public string Label { get; set; }

        public ChartRangeData(string labelText, double lowerValue, double upperValue) {
            Label = labelText;
            Lower = lowerValue;
            Upper = upperValue;
        }
    }
}
