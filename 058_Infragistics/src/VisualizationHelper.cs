/*
 * Translates between the several ways a dashboard visualization kind is expressed: the
 * VisualizationType enum, the category strings stored in VisualizationSettings.VisualizationType,
 * DashboardChartType and gauge view types, and short UID strings. On top of those mappings it
 * builds default settings objects, editor settings providers, renderer objects and the grouped
 * list of picker items, and it resolves icons, titles, colors, fonts, angles and map option
 * strings. CreateSettings relies on ResolveSettingsType and then UpdateSettingsType to fill in a
 * new settings object, while ResolveType reads one back. UniqueIdentifier supplies the keys that
 * GetVisualizationPickerItems matches against configuration overrides. The only mutable state is
 * the static picker cache and the localized label it is keyed on.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Reveal.Sdk;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
namespace Infragistics
{
    /// <summary>
    /// Every member is static, so the class is used only through its type name, and its only state
    /// is the picker cache and the shading factor field.
    /// </summary>
    public class VisualizationHelper
    {
        /// <summary>
        /// UID strings for visualization kinds. UniqueIdentifier maps enum values to these and
        /// ResolveTypeWithUID maps them back, so a kind added to one switch needs an entry in the
        /// other. GetVisualizationPickerItems also uses these strings as keys when it looks up
        /// vizConfigurations. ResolveTitle passes them to NativeEMLocalizeUtil.Localize as
        /// localization keys.
        /// </summary>
        private static string AREA_CHART_ID = "Area";
        private static string BAR_CHART_ID = "Bar";
        private static string BUBBLE_CHART_ID = "Bubble";
        private static string CANDLE_CHART_ID = "Candle";
        private static string COLUMN_CHART_ID = "Column";
        private static string COMPOSITE_CHART_ID = "CompositeChart";
        private static string DOUGHNUT_CHART_ID = "Doughnut";
        private static string FUNNEL_CHART_ID = "Funnel";
        private static string LINE_CHART_ID = "Line";
        private static string OHLC_CHART_ID = "OHLC";
        private static string PIE_CHART_ID = "Pie";
        private static string POLARLINE_CHART_ID = "Polar";
        private static string RADIALLINE_CHART_ID = "Radial";
        private static string SCATTER_CHART_ID = "Scatter";
        private static string SPLINE_CHART_ID = "Spline";
        private static string SPLINE_AREA_CHART_ID = "SplineArea";
        private static string STACK_AREA_CHART_ID = "StackArea";
        private static string STACK_BAR_CHART_ID = "StackBar";
        private static string STACK_COL_CHART_ID = "StackCol";
        private static string STEP_AREA_CHART_ID = "StepArea";
        private static string STEP_LINE_CHART_ID = "StepLine";
        private static string TIME_SERIES_CHART_ID = "TimeSeries";
        private static string RADIAL_GAUGE_ID = "RadialGauge";
        private static string BULLET_GRAPH_ID = "BulletGraph";
        private static string LINEAR_GAUGE_ID = "LinearGauge";
        private static string LABEL_GUAGE_ID = "LabelGauge";
        private static string GRID_ID = "Grid";
        private static string TREE_MAP_ID = "TreeMap";
        private static string IMAGE_ID = "Image";
        private static string JSEXT_ID = "JSExt";
        private static string MAP_ID = "Map";
        private static string HEAT_MAP_ID = "HeatMap";
        private static string SINGLE_ROW_ID = "SingleRow";
        private static string RAW_DATA_ID = "RawData";
        private static string INDICATOR_ID = "Indicator";
        private static string INDICATOR_TARGET_ID = "IndicatorTarget";
        private static string PIVOT_ID = "Pivot";
        private static string SPARKLINE_ID = "Sparkline";
        private static string TEXT_BOX_ID = "TextBox";
        private static string SCRIPT_R_ID = "RScript";
        private static string SCRIPT_PYTHON_ID = "PythonScript";
        private static string CHOROPLETH_MAP_ID = "Choropleth";
        private static string SCATTER_MAP_ID = "ScatterMap";
        private static string HD_SCATTER_MAP_ID = "HDScatterMap";
        private static string NEW_HEAT_MAP_ID = "NewHeatMap";
        /// <summary>
        /// Category strings written to VisualizationSettings.VisualizationType. Every chart kind
        /// shares CHART and four gauge kinds share GAUGE, so the category alone does not identify
        /// the kind, and ResolveType also reads ChartType or ViewType. Comparisons use
        /// string.Equals, which is ordinal and case-sensitive, so a stored value must match these
        /// literals exactly.
        /// </summary>
        private static string VISTYPE_CHART = "CHART";
        private static string VISTYPE_GAUGE = "GAUGE";
        private static string VISTYPE_GRID = "GRID";
        private static string VISTYPE_TREE_MAP = "TREE_MAP";
        private static string VISTYPE_IMAGE = "IMAGE";
        private static string VISTYPE_JS_EXTENSION = "JS_EXTENSION";
        private static string VISTYPE_MAP = "MAP";
        private static string VISTYPE_HEAT_MAP = "HEAT_MAP";
        private static string VISTYPE_SINGLE_ROW = "SINGLE_ROW";
        private static string VISTYPE_INDICATOR = "INDICATOR";
        private static string VISTYPE_INDICATOR_TARGET = "INDICATOR_TARGET";
        private static string VISTYPE_SPARKLINE = "SPARKLINE";
        private static string VISTYPE_PIVOT = "PIVOT";
        private static string VISTYPE_TEXT_BOX = "TEXT_BOX";
        private static string VISTYPE_SCRIPT_R = "R_SCRIPT";
        private static string VISTYPE_SCRIPT_PYTHON = "PYTHON_SCRIPT";
        private static string VISTYPE_CHOROPLETH_MAP = "CHOROPLETH_MAP";
        private static string VISTYPE_SCATTER_MAP = "SCATTER_MAP";
        /// <summary>
        /// Base step for lightening or darkening repeated palette colors in ResolveBrushForIndex.
        /// The step actually applied is this value times 2, 1 or 3, so with .05 the shading is .10,
        /// .05 or .15. The field is public and not readonly, so assigning it elsewhere changes
        /// every later brush.
        /// </summary>
        public static double BRUSH_SHADING_FACTOR = .05;
        /// <summary>
        /// Localized Most Popular label captured when the type initializes.
        /// GetVisualizationPickerItems compares it with a freshly localized value to decide whether
        /// its cached lists can be reused, and overwrites it when the two differ.
        /// </summary>
        private static string _latestLocalizedMostPopular = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MostPopular);
        /// <summary>
        /// Cached picker lists for XMLA and non-XMLA sources. GetVisualizationPickerItems fills
        /// each one on its first build for that flavor and returns the same list instance on later
        /// hits. A caller that modifies a returned list therefore changes what every later caller
        /// receives.
        /// </summary>
        private static CPList _xmlaItems;
        private static CPList _nonXmlaItems;
        /// <summary>
        /// The id is used directly as the localization key, so titles for built-in kinds are looked
        /// up by their UID strings, as GetTitleOrDefault does through UniqueIdentifier.
        /// </summary>
        public static string ResolveTitle(string vizId)
        {
            return NativeEMLocalizeUtil.Localize(vizId);
        }
        /// <summary>
        /// Reads a settings object back into a VisualizationType, the reverse of CreateSettings.
        /// For CHART it converts ChartType, for GAUGE it switches on ViewType, and each other
        /// category maps to one type. The casts assume the object's class matches its category
        /// string; a CHART string on a non-chart settings object throws InvalidCastException. A
        /// null VisualizationType string throws when Equals is called on it.
        /// </summary>
        public static VisualizationType ResolveType(VisualizationSettings settings)
        {
            // AreaChart is the fallback result. An unrecognized category string comes back as
            // AreaChart, and so does a gauge whose ViewType is not one of the four handled values.
            VisualizationType type = VisualizationType.AreaChart;
            string typeValue = settings.VisualizationType;
            // ConvertTolVisualizationType collapses the polar and radial variants. For example, a
            // stored PolarPoint chart resolves to PolarLineChart, and writing it back through
            // UpdateSettingsType stores PolarArea.
            if (typeValue.Equals(VISTYPE_CHART))
            {
                type = ConvertTolVisualizationType(((ChartVisualizationSettings)settings).ChartType);
            }
            else if (typeValue.Equals(VISTYPE_GAUGE))
            {
                // Circular maps to RadialGauge and Text maps to LabelGauge. UpdateSettingsType
                // performs the reverse mapping, so the two switches must be edited together.
                switch (((GaugeVisualizationSettings)settings).ViewType)
                {
                    case DashboardGaugeViewType.BulletGraph: type = VisualizationType.BulletGraph; break;
                    case DashboardGaugeViewType.Circular: type = VisualizationType.RadialGauge; break;
                    case DashboardGaugeViewType.Linear: type = VisualizationType.LinearGauge; break;
                    case DashboardGaugeViewType.Text: type = VisualizationType.LabelGauge; break;
                    default: break;
                }
            }
            else if (typeValue.Equals(VISTYPE_GRID))
            {
                type = VisualizationType.Grid;
            }
            else if (typeValue.Equals(VISTYPE_TREE_MAP))
            {
                type = VisualizationType.TreeMap;
            }
            else if (typeValue.Equals(VISTYPE_IMAGE))
            {
                type = VisualizationType.Image;
            }
            else if (typeValue.Equals(VISTYPE_JS_EXTENSION))
            {
                type = VisualizationType.JSExtension;
            }
            else if (typeValue.Equals(VISTYPE_MAP))
            {
                type = VisualizationType.Map;
            }
            else if (typeValue.Equals(VISTYPE_HEAT_MAP))
            {
                type = VisualizationType.HeatMap;
            }
            else if (typeValue.Equals(VISTYPE_CHOROPLETH_MAP))
            {
                type = VisualizationType.ChoroplethMap;
            }
            else if (typeValue.Equals(VISTYPE_SCATTER_MAP))
            {
                type = VisualizationType.ScatterMap;
            }
            else if (typeValue.Equals(VISTYPE_SINGLE_ROW))
            {
                type = VisualizationType.SingleRow;
            }
            else if (typeValue.Equals(VISTYPE_INDICATOR))
            {
                type = VisualizationType.Indicator;
            }
            else if (typeValue.Equals(VISTYPE_INDICATOR_TARGET))
            {
                type = VisualizationType.IndicatorTarget;
            }
            else if (typeValue.Equals(VISTYPE_SPARKLINE))
            {
                type = VisualizationType.Sparkline;
            }
            else if (typeValue.Equals(VISTYPE_PIVOT))
            {
                type = VisualizationType.Pivot;
            }
            else if (typeValue.Equals(VISTYPE_TEXT_BOX))
            {
                type = VisualizationType.TextBox;
            }
            else if (typeValue.Equals(VISTYPE_SCRIPT_R))
            {
                type = VisualizationType.ScriptR;
            }
            else if (typeValue.Equals(VISTYPE_SCRIPT_PYTHON))
            {
                type = VisualizationType.ScriptPython;
            }
            return type;
        }
        /// <summary>
        /// Picks the category string for a VisualizationType, the counterpart of the category part
        /// of ResolveType. Every type without its own branch falls through to CHART; this includes
        /// all chart kinds and also TextBox and RawData. CreateSettings calls this last to
        /// overwrite whatever category its branch set, and UpdateSettingsType then relies on that
        /// string.
        /// </summary>
        public static string ResolveSettingsType(VisualizationType type)
        {
            if (type == VisualizationType.Grid)
            {
                return VISTYPE_GRID;
            }
            else if (type == VisualizationType.LabelGauge ||
                type == VisualizationType.RadialGauge ||
                type == VisualizationType.LinearGauge ||
                type == VisualizationType.BulletGraph)
            {
                return VISTYPE_GAUGE;
            }
            else if (type == VisualizationType.TreeMap)
            {
                return VISTYPE_TREE_MAP;
            }
            else if (type == VisualizationType.Image)
            {
                return VISTYPE_IMAGE;
            }
            else if (type == VisualizationType.JSExtension)
            {
                return VISTYPE_JS_EXTENSION;
            }
            else if (type == VisualizationType.Map)
            {
                return VISTYPE_MAP;
            }
            else if (type == VisualizationType.HeatMap)
            {
                return VISTYPE_HEAT_MAP;
            }
            else if (type == VisualizationType.ChoroplethMap)
            {
                return VISTYPE_CHOROPLETH_MAP;
            }
            else if (type == VisualizationType.ScatterMap)
            {
                return VISTYPE_SCATTER_MAP;
            }
            else if (type == VisualizationType.SingleRow)
            {
                return VISTYPE_SINGLE_ROW;
            }
            else if (type == VisualizationType.Indicator)
            {
                return VISTYPE_INDICATOR;
            }
            else if (type == VisualizationType.IndicatorTarget)
            {
                return VISTYPE_INDICATOR_TARGET;
            }
            else if (type == VisualizationType.Pivot)
            {
                return VISTYPE_PIVOT;
            }
            else if (type == VisualizationType.Sparkline)
            {
                return VISTYPE_SPARKLINE;
            }
            else if (type == VisualizationType.ScriptR)
            {
                return VISTYPE_SCRIPT_R;
            }
            else if (type == VisualizationType.ScriptPython)
            {
                return VISTYPE_SCRIPT_PYTHON;
            }
            // ColumnChart, StackedBarChart and TimeSeriesChart all end here as CHART, for example.
            // UpdateSettingsType then stores the specific chart kind in ChartType.
            return VISTYPE_CHART;
        }
        /// <summary>
        /// Builds the items shown in the visualization picker, each tagged with a group label.
        /// Custom visualizations come first, followed by the built-in catalog in a fixed order, and
        /// an item appears once for each group it belongs to. Entries from vizConfigurations, keyed
        /// by UniqueIdentifier strings, can restyle, retitle or regroup built-in items. The result
        /// is cached per isXmla flavor and reused while the localized Most Popular label is
        /// unchanged; on a cache hit, vizConfigurations and customVisualizations are not read.
        /// </summary>
        public static CPList GetVisualizationPickerItems(bool isXmla, CPDictionary vizConfigurations, CPList customVisualizations)
        {
            // If the localized Most Popular category matches the previous resolved value,
            // return the cache for the target's data source algo
            string mostPopular = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MostPopular);
            // The localized label acts as the cache key, so a change of UI language forces a
            // rebuild for the requested flavor. Only a non-null cached list for the requested
            // flavor short-circuits, so the first call for each flavor always builds.
            if (_latestLocalizedMostPopular == mostPopular)
            {
                if (isXmla)
                {
                    if (_xmlaItems != null)
                    {
                        return _xmlaItems;
                    }
                }
                else
                {
                    if (_nonXmlaItems != null)
                    {
                        return _nonXmlaItems;
                    }
                }
            }
            else
            {
                // Records the new label before rebuilding, so the next call in the same language
                // can hit the cache that this call stores at the end.
                _latestLocalizedMostPopular = mostPopular;
            }
            // mostPopularItems holds the built-in catalog before overrides, and result accumulates
            // the output. visConfigOverrides records the UIDs whose grouped override has already
            // been expanded, so each one is expanded only once.
            CPList mostPopularItems = new CPList();
            CPList result = new CPList();
            CPDictionary visConfigOverrides = new CPDictionary();
            // A null customVisualizations is treated as empty. Each element is cast to
            // RPChartTypeConfiguration without a check, so every element must be one.
            if (customVisualizations != null)
            {
                for (int i = 0; i < customVisualizations.Count; i++)
                {
                    RPChartTypeConfiguration config = (RPChartTypeConfiguration)customVisualizations[i];
                    // Custom items start in the localized Other group. The configuration applied
                    // next may change that, and a non-empty Groups list replaces the item with one
                    // copy per group.
                    RPVisualizationPickerItem customViz = new RPVisualizationPickerItem(config.VizType, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Other));
                    customViz.ApplyConfiguration(config);
                    // A configuration with Groups ["Sales", "Ops"], for example, adds two items,
                    // one in each group, and the base customViz itself is not added. With null or
                    // empty Groups, the single item is added under whatever group it carries.
                    if (config.Groups != null && config.Groups.Count > 0)
                    {
                        for (int j = 0; j < config.Groups.Count; j++)
                        {
                            // A new RPVisualizationPickerItem is built from customViz for each
                            // group, and GroupName is set only on that new item.
                            RPVisualizationPickerItem vizConf = new RPVisualizationPickerItem(customViz);
                            vizConf.GroupName = (string)config.Groups[j];
                            result.Add(vizConf);
                        }
                    }
                    else
                    {
                        result.Add(customViz);
                    }
                }
            }
            string gridsLabel;
            // For XMLA sources, Grid, Image and TimeSeriesChart are left out of every group they
            // would appear in. That is six conditional additions in all, so the XMLA catalog has
            // six fewer entries than the non-XMLA one, while Pivot and the other charts stay.
            if (!isXmla)
            {
                mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Grid, mostPopular));
            }
            // The insertion order here is the display order in the result, and a kind may appear
            // in several groups. Pivot, for instance, is added under Most Popular and again under
            // Grids, and ColumnChart under Most Popular and under Category.
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Pivot, mostPopular));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.ColumnChart, mostPopular));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.BarChart, mostPopular));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.LabelGauge, mostPopular));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.SingleRow, mostPopular));
            if (!isXmla)
            {
                mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Image, mostPopular));
            }
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.PieChart, mostPopular));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.LineChart, mostPopular));
            if (!isXmla)
            {
                mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.TimeSeriesChart, mostPopular));
            }
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.RadialGauge, mostPopular));
            gridsLabel = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Grids);
            if (!isXmla)
            {
                mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Grid, gridsLabel));
            }
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Pivot, gridsLabel));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.SingleRow, gridsLabel));
            // Each group label is localized once per build and shared by every item in that group.
            // A cached list therefore keeps the labels of the language it was built in.
            string category = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Category);
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.ColumnChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.BarChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.PieChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.DoughnutChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.FunnelChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.CompositeChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.StackedColumnChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.StackedBarChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.StackedAreaChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.AreaChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.LineChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.StepAreaChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.StepLineChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.SplineAreaChart, category));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.SplineChart, category));
            string gauges = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Gauges);
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.LinearGauge, gauges));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.RadialGauge, gauges));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.LabelGauge, gauges));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.BulletGraph, gauges));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Indicator, gauges));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.IndicatorTarget, gauges));
            string maps = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Maps);
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.ChoroplethMap, maps));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.ScatterMap, maps));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.TreeMap, maps));
            string scatter = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Scatter);
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.BubbleChart, scatter));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.ScatterChart, scatter));
            string financial = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Financial);
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.OHLC_Chart, financial));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.CandlestickChart, financial));
            if (!isXmla)
            {
                string time = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Time);
                mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.TimeSeriesChart, time));
            }
            string other = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Other);
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.RadialLineChart, other));
            if (!isXmla)
            {
                mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Image, other));
            }
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.Sparkline, other));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.JSExtension, other));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.ScriptR, other));
            mostPopularItems.Add(new RPVisualizationPickerItem(VisualizationType.ScriptPython, other));
            // Applies overrides to the built-in catalog in order. A UID with no entry in
            // vizConfigurations passes through unchanged. A UID whose entry has no Groups gets the
            // configuration on every occurrence, and each occurrence stays in its own group. A UID
            // whose entry has Groups is expanded at its first occurrence into one item per listed
            // group, and all later occurrences are dropped. ContainsKey is called on
            // vizConfigurations, so it must be non-null.
            for (int i = 0; i < mostPopularItems.Count; i++)
            {
                RPVisualizationPickerItem item = (RPVisualizationPickerItem)mostPopularItems[i];
                string vizDescriptor = VisualizationHelper.UniqueIdentifier(item.VizType);
                // Suppose an entry for "Pivot" lists Groups ["A", "B"]. The Most Popular Pivot
                // becomes two items in groups A and B, both showing the configuration's Title. The
                // Pivot under Grids is then skipped, because its UID is already in
                // visConfigOverrides.
                if (vizConfigurations.ContainsKey(vizDescriptor))
                {
                    // this override hasn't already been used.
                    if (!visConfigOverrides.ContainsKey(vizDescriptor))
                    {
                        // ApplyConfiguration runs on the catalog item before the Groups check, so
                        // in the grouped case the per-group items are built from the already
                        // configured item.
                        RPChartTypeConfiguration config = (RPChartTypeConfiguration)vizConfigurations[vizDescriptor];
                        item.ApplyConfiguration(config);
                        if (config != null && config.Groups != null && config.Groups.Count > 0)
                        {
                            // mark that this override has been used, so if the tag is 
                            // used for another visualization it won't create an error
                            visConfigOverrides[vizDescriptor] = true;
                            for (int j = 0; j < config.Groups.Count; j++)
                            {
                                // Unlike the custom items above, these per-group items also take
                                // their Text from config.Title, so every group shows the
                                // configured title.
                                RPVisualizationPickerItem vizConf = new RPVisualizationPickerItem(item);
                                vizConf.GroupName = (string)config.Groups[j];
                                vizConf.Text = config.Title;
                                result.Add(vizConf);
                            }
                        }
                        else
                        {
                            result.Add(item);
                        }
                    }
                }
                else
                {
                    result.Add(item);
                }
            }
            // The freshly built list replaces the cache only for the requested flavor; the other
            // flavor's cached list is left as it was.
            if (isXmla)
            {
                _xmlaItems = result;
            }
            else
            {
                _nonXmlaItems = result;
            }
            return result;
        }
        /// <summary>
        /// Returns true only for Candlestick and OHLC. IsFinancialVisualization makes the same test
        /// on VisualizationType values.
        /// </summary>
        public static bool IsFinancialChart(DashboardChartType chartType)
        {
            if (chartType == DashboardChartType.Candlestick || chartType == DashboardChartType.OHLC)
            {
                return true;
            }
            return false;
        }
        public static bool IsFinancialVisualization(VisualizationType vizType)
        {
            if (vizType == VisualizationType.OHLC_Chart || vizType == VisualizationType.CandlestickChart)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Twelve DashboardChartType values count as category charts, matching the twelve
        /// VisualizationType cases in IsCategoryVisualization, so the two lists should change
        /// together. Pie, Doughnut, Funnel, Scatter, Bubble, Composite, the financial kinds and the
        /// polar and radial variants are outside the set.
        /// </summary>
        public static bool IsCategoryChart(DashboardChartType chartType)
        {
            if (chartType == DashboardChartType.Area
                || chartType == DashboardChartType.Bar
                || chartType == DashboardChartType.Column
                || chartType == DashboardChartType.StackArea
                || chartType == DashboardChartType.StackColumn
                || chartType == DashboardChartType.Line
                || chartType == DashboardChartType.StepLine
                || chartType == DashboardChartType.Spline
                || chartType == DashboardChartType.StackBar
                || chartType == DashboardChartType.SplineArea
                || chartType == DashboardChartType.StepArea
                || chartType == DashboardChartType.TimeSeries)
            {
                return true;
            }
            return false;
        }
        public static bool IsCategoryVisualization(VisualizationType vizType)
        {
            switch (vizType)
            {
                case VisualizationType.AreaChart:
                case VisualizationType.BarChart:
                case VisualizationType.ColumnChart:
                case VisualizationType.LineChart:
                case VisualizationType.StackedAreaChart:
                case VisualizationType.StackedColumnChart:
                case VisualizationType.StepAreaChart:
                case VisualizationType.StepLineChart:
                case VisualizationType.StackedBarChart:
                case VisualizationType.SplineChart:
                case VisualizationType.SplineAreaChart:
                case VisualizationType.TimeSeriesChart:
                    return true;
                default:
                    break;
            }
            return false;
        }
        /// <summary>
        /// Turns on server-side row paging for a grid widget when ShouldShowPagedRows allows it.
        /// The widget's current grid settings get PagedRows, the wrapper enables paging, and a page
        /// size is supplied if none is set. The casts to GridVisualizationSettings hold because
        /// ShouldShowPagedRows answers true only for the Grid type. When the check fails, nothing
        /// is changed, including paging that is already on.
        /// </summary>
        public static void ApplyConfigurableSettingsToVisualization(WidgetWrapper widgetWrapper)
        {
            if (VisualizationHelper.ShouldShowPagedRows(widgetWrapper, widgetWrapper.WidgetType))
            {
                ((GridVisualizationSettings)widgetWrapper.Widget.VisualizationSettings).PagedRows = true;
                widgetWrapper.PagingEnabled = true;
                // A page size of 0 means none has been chosen, so it is taken from the initial
                // settings' PagedRowsSize. A size that is already set survives repeated calls.
                if (widgetWrapper.PagingPageSize == 0)
                {
                    widgetWrapper.PagingPageSize = ((GridVisualizationSettings)widgetWrapper.InitialVisualizationSettings).PagedRowsSize;
                }
            }
        }
        /// <summary>
        /// Returns true only when every condition holds: a wrapper with a main data source, an
        /// embedded SDK host, a data spec without blending, one of eight listed provider keys, a
        /// Grid visualization and server-side aggregation. The checks run in that order and the
        /// method returns false at the first failure, so the later checks can assume the wrapper
        /// and its data source are non-null.
        /// </summary>
        public static bool ShouldShowPagedRows(WidgetWrapper widgetWrapper, VisualizationType visualizationType)
        {
            // A null wrapper, or one without a main data source, is rejected here before any
            // member access on it. So is any host for which SdkUtility.IsEmbedded returns false.
            if (widgetWrapper == null || widgetWrapper.MainDataSource == null || !SdkUtility.IsEmbedded())
            {
                return false;
            }
            // Disable fetch paging for simple queries that contain blending aspects
            if ((widgetWrapper.Widget.DataSpec is TabularDataSpec) && ((TabularDataSpec)widgetWrapper.Widget.DataSpec).ContainsBlending)
            {
                return false;
            }
            // The provider keys are compared with string inequality, which in C# compares
            // contents. A provider not in this list, or a null provider, disables paging.
            string serverProvider = widgetWrapper.MainDataSource.Provider;
            if (serverProvider != ProviderKeys.SQLServerProviderKey &&
                serverProvider != ProviderKeys.AzureSQLProviderKey &&
                serverProvider != ProviderKeys.MySQLProviderKey &&
                serverProvider != ProviderKeys.BigQueryProviderKey &&
                serverProvider != ProviderKeys.PostgresProviderKey &&
                serverProvider != ProviderKeys.SybaseProviderKey &&
                serverProvider != ProviderKeys.AthenaProviderKey &&
                serverProvider != ProviderKeys.OracleProviderKey)
            {
                return false;
            }
            // This check runs last, after the cheaper ones. It tests the visualizationType
            // argument against Grid, not a type read from the wrapper.
            bool usesServerDataAggregation = widgetWrapper.IsServerAggregationItem();
            return (visualizationType == VisualizationType.Grid) && usesServerDataAggregation;
        }
        /// <summary>
        /// Shorthand for CreateSettings with no custom title and no configuration. For JSExtension
        /// this leaves Title and Url unset.
        /// </summary>
        public static VisualizationSettings CreateSettings(VisualizationType type)
        {
            return CreateSettings(type, null, null);
        }
        /// <summary>
        /// Creates a fresh settings object for a VisualizationType. Each branch picks the settings
        /// class and its defaults, and then two common steps run: the category is reset from
        /// ResolveSettingsType, and UpdateSettingsType fills in the chart kind or gauge view. Types
        /// without a branch, including every chart kind, get a ChartVisualizationSettings. A
        /// non-chart type such as TextBox therefore ends up with the CHART category and a ChartType
        /// that UpdateSettingsType leaves untouched.
        /// </summary>
        public static VisualizationSettings CreateSettings(VisualizationType type, string customVisualizationTitle, RPChartTypeConfiguration chartConfiguration)
        {
            VisualizationSettings settings = null;
            // Grid, Pivot and Sparkline share the grid settings base class and the same defaults:
            // grand totals shown, numbers right-aligned, text and dates left-aligned, and no fixed
            // left columns.
            if (type == VisualizationType.Grid || type == VisualizationType.Pivot || type == VisualizationType.Sparkline)
            {
                GridVisualizationSettings gs;
                if (type == VisualizationType.Sparkline)
                {
                    gs = new SparklineVisualizationSettings();
                }
                else if (type == VisualizationType.Pivot)
                {
                    gs = new PivotVisualizationSettings();
                }
                else
                {
                    gs = new GridVisualizationSettings();
                }
                settings = gs;
                gs.HideGrandTotals = false;
                gs.Style = new GridVisualizationStyle();
                gs.Style.NumericAlignment = DashboardTextAlignment.Right;
                gs.Style.TextAlignment = DashboardTextAlignment.Left;
                gs.Style.DateAlignment = DashboardTextAlignment.Left;
                gs.Style.FixedLeftColumns = false;
                // Sets the category for this family; the final ResolveSettingsType call writes the
                // same value again.
                settings.VisualizationType = type == VisualizationType.Sparkline ? VISTYPE_SPARKLINE : (type == VisualizationType.Pivot ? VISTYPE_PIVOT : VISTYPE_GRID);
            }
            else if (type == VisualizationType.LabelGauge ||
                type == VisualizationType.RadialGauge ||
                type == VisualizationType.LinearGauge ||
                type == VisualizationType.BulletGraph)
            {
                // All four gauge kinds share one settings class. Which gauge is drawn is set
                // through ViewType by UpdateSettingsType at the end.
                GaugeVisualizationSettings gs = new GaugeVisualizationSettings();
                settings = gs;
                List<GaugeBand> bands = new List<GaugeBand>();
                gs.GaugeBands = bands;
                gs.SingleValueFormattingEnabled = false;
                // Default bands are added in this order: Ok at 80 percent, Warning at 50 percent,
                // then an Error band whose Value and Type are not assigned here. Single-value
                // formatting is off. Both bounds start automatic, with Auto for the minimum and
                // Auto2 for the maximum.
                GaugeBand ok = new GaugeBand();
                ok.Color = DashboardBandColorType.Ok;
                ok.Type = DashboardBandType.Percentage;
                ok.Value = 80;
                bands.Add(ok);
                GaugeBand warn = new GaugeBand();
                warn.Color = DashboardBandColorType.Warning;
                warn.Type = DashboardBandType.Percentage;
                warn.Value = 50;
                bands.Add(warn);
                GaugeBand error = new GaugeBand();
                error.Color = DashboardBandColorType.Error;
                bands.Add(error);
                gs.Minimum = new ReportPlus.DashboardModel.Bound();
                gs.Minimum.ValueType = DashboardBoundValueType.Auto;
                gs.Maximum = new ReportPlus.DashboardModel.Bound();
                gs.Maximum.ValueType = DashboardBoundValueType.Auto2;
                settings.VisualizationType = VISTYPE_GAUGE;
            }
            else if (type == VisualizationType.TreeMap)
            {
                settings = new TreeMapVisualizationSettings();
                settings.VisualizationType = VISTYPE_TREE_MAP;
            }
            else if (type == VisualizationType.Image)
            {
                // Image settings default to Fit as the content mode.
                AssetVisualizationSettings imgSettings = new AssetVisualizationSettings();
                settings = imgSettings;
                imgSettings.ContentMode = DashboardContentModeType.Fit;
                settings.VisualizationType = VISTYPE_IMAGE;
            }
            else if (type == VisualizationType.JSExtension)
            {
                // Title and Url are copied from chartConfiguration only when
                // customVisualizationTitle is non-empty and a configuration is given. The title
                // written is config.Title; customVisualizationTitle serves only as part of the
                // condition. Otherwise both values stay unset.
                DIYVisualizationSettings jsSettings = new DIYVisualizationSettings();
                jsSettings.VisualizationType = VISTYPE_JS_EXTENSION;
                if (customVisualizationTitle != null && customVisualizationTitle != "" && chartConfiguration != null)
                {
                    jsSettings.Title = chartConfiguration.Title;
                    jsSettings.Url = chartConfiguration.CustomUrl;
                }
                settings = jsSettings;
            }
            else if (type == VisualizationType.Map)
            {
                settings = new MapVisualizationSettings();
                settings.VisualizationType = VISTYPE_MAP;
            }
            else if (type == VisualizationType.HeatMap)
            {
                // Heat maps start with the heat layer on and the pins layer off.
                HeatMapVisualizationSettings hSettings = new HeatMapVisualizationSettings();
                settings = hSettings;
                HeatMapLayersSettings layersSettings = new HeatMapLayersSettings();
                layersSettings.PinsLayerEnabled = false;
                layersSettings.HeatMapLayerEnabled = true;
                hSettings.Layers = layersSettings;
                settings.VisualizationType = VISTYPE_HEAT_MAP;
            }
            else if (type == VisualizationType.ChoroplethMap)
            {
                settings = new ChoroplethMapVisualizationSettings();
                settings.VisualizationType = VISTYPE_CHOROPLETH_MAP;
            }
            else if (type == VisualizationType.ScatterMap)
            {
                settings = new ScatterMapVisualizationSettings();
                settings.VisualizationType = VISTYPE_SCATTER_MAP;
            }
            else if (type == VisualizationType.SingleRow)
            {
                settings = new SingleRowVisualizationSettings();
                settings.VisualizationType = VISTYPE_SINGLE_ROW;
            }
            else if (type == VisualizationType.Indicator)
            {
                settings = new IndicatorVisualizationSettings();
                settings.VisualizationType = VISTYPE_INDICATOR;
            }
            else if (type == VisualizationType.IndicatorTarget)
            {
                settings = new IndicatorTargetVisualizationSettings();
                settings.VisualizationType = VISTYPE_INDICATOR_TARGET;
            }
            else if (type == VisualizationType.ScriptR)
            {
                // Both script kinds share ScriptVisualizationSettings. They are told apart by the
                // category string and by the Language value taken from
                // RPEditorScriptSettingsProvider.
                settings = new ScriptVisualizationSettings();
                settings.VisualizationType = VISTYPE_SCRIPT_R;
                ((ScriptVisualizationSettings)settings).Language = RPEditorScriptSettingsProvider.Language_R;
            }
            else if (type == VisualizationType.ScriptPython)
            {
                settings = new ScriptVisualizationSettings();
                settings.VisualizationType = VISTYPE_SCRIPT_PYTHON;
                ((ScriptVisualizationSettings)settings).Language = RPEditorScriptSettingsProvider.Language_Python;
            }
            else
            {
                // includes grid and chart
                ChartVisualizationSettings si = new ChartVisualizationSettings();
                si.VisualizationType = VISTYPE_CHART;
                settings = si;
            }
            // Runs after every branch, so the category always agrees with ResolveSettingsType for
            // this type whatever the branch set. UpdateSettingsType reads this string next, so
            // these two calls must stay in this order.
            settings.VisualizationType = ResolveSettingsType(type);
            UpdateSettingsType(settings, type);
            return settings;
        }
        /// <summary>
        /// Writes the specific kind into a settings object whose category is CHART or GAUGE; for
        /// any other category it does nothing. It returns early without changes when the object's
        /// class does not match its category. ChartType or ViewType is left as it was when type is
        /// not one of the kinds listed. Besides CreateSettings, it can be applied to existing
        /// settings to switch kind within a category.
        /// </summary>
        public static void UpdateSettingsType(VisualizationSettings settings, VisualizationType type)
        {
            if (settings.VisualizationType.Equals(VISTYPE_CHART))
            {
                if (!(settings is ChartVisualizationSettings))
                {
                    return;
                }
                ChartVisualizationSettings cSettings = (ChartVisualizationSettings)settings;
                if (type == VisualizationType.AreaChart)
                {
                    cSettings.ChartType = DashboardChartType.Area;
                }
                else if (type == VisualizationType.BarChart)
                {
                    cSettings.ChartType = DashboardChartType.Bar;
                }
                else if (type == VisualizationType.BubbleChart)
                {
                    cSettings.ChartType = DashboardChartType.Bubble;
                }
                else if (type == VisualizationType.CandlestickChart)
                {
                    // Switching to Candlestick, and likewise to OHLC, creates FinancialSettings
                    // only when none exist. Financial settings kept from an earlier financial kind
                    // therefore survive the switch.
                    cSettings.ChartType = DashboardChartType.Candlestick;
                    if (cSettings.Financial == null)
                    {
                        cSettings.Financial = new FinancialSettings();
                    }
                }
                else if (type == VisualizationType.ColumnChart)
                {
                    cSettings.ChartType = DashboardChartType.Column;
                }
                else if (type == VisualizationType.CompositeChart)
                {
                    cSettings.ChartType = DashboardChartType.Composite;
                }
                else if (type == VisualizationType.DoughnutChart)
                {
                    cSettings.ChartType = DashboardChartType.Doughnut;
                }
                else if (type == VisualizationType.FunnelChart)
                {
                    cSettings.ChartType = DashboardChartType.Funnel;
                }
                else if (type == VisualizationType.LineChart)
                {
                    cSettings.ChartType = DashboardChartType.Line;
                }
                else if (type == VisualizationType.OHLC_Chart)
                {
                    cSettings.ChartType = DashboardChartType.OHLC;
                    if (cSettings.Financial == null)
                    {
                        cSettings.Financial = new FinancialSettings();
                    }
                }
                else if (type == VisualizationType.PieChart)
                {
                    cSettings.ChartType = DashboardChartType.Pie;
                }
                else if (type == VisualizationType.PolarLineChart)
                {
                    // PolarLineChart is stored as PolarArea and RadialLineChart as RadialArea.
                    // ConvertTolVisualizationType maps all three polar values and all three radial
                    // values back, so the round trip returns the same VisualizationType.
                    cSettings.ChartType = DashboardChartType.PolarArea;
                }
                else if (type == VisualizationType.RadialLineChart)
                {
                    cSettings.ChartType = DashboardChartType.RadialArea;
                }
                else if (type == VisualizationType.ScatterChart)
                {
                    cSettings.ChartType = DashboardChartType.Scatter;
                }
                else if (type == VisualizationType.SplineChart)
                {
                    cSettings.ChartType = DashboardChartType.Spline;
                }
                else if (type == VisualizationType.SplineAreaChart)
                {
                    cSettings.ChartType = DashboardChartType.SplineArea;
                }
                else if (type == VisualizationType.StackedAreaChart)
                {
                    cSettings.ChartType = DashboardChartType.StackArea;
                    // Stacked area defaults to percentage distribution only when the flag has no
                    // value yet, so an explicit true or false already stored is kept.
                    if (NativeNullableUtility.IsNullBool(cSettings.IsPercentageDistributed))
                    {
                        cSettings.IsPercentageDistributed = NativeNullableUtility.WrapBool(true);
                    }
                }
                else if (type == VisualizationType.StackedBarChart)
                {
                    cSettings.ChartType = DashboardChartType.StackBar;
                }
                else if (type == VisualizationType.StackedColumnChart)
                {
                    cSettings.ChartType = DashboardChartType.StackColumn;
                }
                else if (type == VisualizationType.StepAreaChart)
                {
                    cSettings.ChartType = DashboardChartType.StepArea;
                }
                else if (type == VisualizationType.StepLineChart)
                {
                    cSettings.ChartType = DashboardChartType.StepLine;
                }
                else if (type == VisualizationType.TimeSeriesChart)
                {
                    cSettings.ChartType = DashboardChartType.TimeSeries;
                }
            }
            else if (settings.VisualizationType.Equals(VISTYPE_GAUGE))
            {
                // This is the same class guard as for charts. A type that is not a gauge kind
                // leaves ViewType as it was.
                if (!(settings is GaugeVisualizationSettings))
                {
                    return;
                }
                GaugeVisualizationSettings gSettings = (GaugeVisualizationSettings)settings;
                if (type == VisualizationType.LinearGauge)
                {
                    gSettings.ViewType = DashboardGaugeViewType.Linear;
                }
                else if (type == VisualizationType.RadialGauge)
                {
                    gSettings.ViewType = DashboardGaugeViewType.Circular;
                }
                else if (type == VisualizationType.BulletGraph)
                {
                    gSettings.ViewType = DashboardGaugeViewType.BulletGraph;
                }
                else if (type == VisualizationType.LabelGauge)
                {
                    gSettings.ViewType = DashboardGaugeViewType.Text;
                }
            }
        }
        /// <summary>
        /// Chooses the editor settings provider for a settings object from its category string and,
        /// for charts, its ChartType. Slice charts, scatter and bubble, polar area and time series
        /// each get their own provider, and every other chart kind gets the category chart
        /// provider. The gauge and scatter-map providers also receive dataClientFactory. Categories
        /// without a returning branch fall through to null, so callers must handle a null provider.
        /// </summary>
        public static RPEditorBaseSettingsProvider CreateVisualizationSettingsProvider(IDataClientFactory dataClientFactory, CPViewBase parentView, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec, VisualizationSettings settings)
        {
            string vizType = settings.VisualizationType;
            if (vizType.Equals(VISTYPE_CHART))
            {
                ChartVisualizationSettings s = (ChartVisualizationSettings)settings;
                if (s.ChartType == DashboardChartType.Funnel || s.ChartType == DashboardChartType.Doughnut || s.ChartType == DashboardChartType.Pie)
                {
                    return new RPEditorSliceSettingsProvider(parentView, vizSpec, settings);
                }
                else if (s.ChartType == DashboardChartType.Scatter ||
                    (s.ChartType == DashboardChartType.Bubble))
                {
                    return new RPEditorScatterChartSettingsProvider(parentView, vizSpec, settings);
                }
                else if (s.ChartType == DashboardChartType.PolarArea)
                {
                    // Only PolarArea goes to the general chart provider. RadialArea and the other
                    // polar and radial values fall through to the category chart provider below.
                    return new RPEditorChartSettingsProvider(parentView, vizSpec, settings);
                }
                else if (s.ChartType == DashboardChartType.TimeSeries)
                {
                    return new RPEditorTimeSeriesSettingsProvider(parentView, vizSpec, settings);
                }
                else
                {
                    return new RPEditorCategoryChartSettingsProvider(parentView, vizSpec, settings);
                }
            }
            else if (vizType.Equals(VISTYPE_GAUGE))
            {
                return new RPEditorGaugeSettingsProvider(dataClientFactory, parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_GRID) || vizType.Equals(VISTYPE_PIVOT))
            {
                // Grid and Pivot share the grid provider, while Sparkline has its own provider
                // below.
                return new RPEditorGridSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_HEAT_MAP))
            {
            }
            else if (vizType.Equals(VISTYPE_IMAGE))
            {
                return new RPEditorVisualizationSettingsResource(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_JS_EXTENSION))
            {
                return new RPEditorJSExtensionSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_MAP) || vizType.Equals(VISTYPE_SCATTER_MAP))
            {
                // The MAP and SCATTER_MAP categories both use the scatter-map provider.
                return new RPEditorScatterMapSettingsProvider(dataClientFactory, parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_CHOROPLETH_MAP))
            {
                return new RPEditorChoroplethMapSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_SINGLE_ROW))
            {
                return new RPEditorBaseSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_TREE_MAP))
            {
                return new RPEditorTreemapSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_INDICATOR))
            {
                return new RPEditorIndicatorTimeSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_INDICATOR_TARGET))
            {
                return new RPEditorIndicatorTargetSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_SPARKLINE))
            {
                return new RPEditorSparklineSettingsProvider(parentView, vizSpec, settings);
            }
            else if (vizType.Equals(VISTYPE_SCRIPT_R))
            {
                // The boolean selects R when true and Python when false, matching the two script
                // categories.
                return new RPEditorScriptSettingsProvider(parentView, vizSpec, settings, true /* isR */);
            }
            else if (vizType.Equals(VISTYPE_SCRIPT_PYTHON))
            {
                return new RPEditorScriptSettingsProvider(parentView, vizSpec, settings, false);
            }
            return null;
        }
        /// <summary>
        /// Reverse of UniqueIdentifier. The == comparisons check string contents, so any string
        /// equal to a UID matches. An unknown or null uid returns AreaChart, the same value a real
        /// "Area" UID yields, so the result alone does not show whether the uid was recognized.
        /// </summary>
        public static VisualizationType ResolveTypeWithUID(string uid)
        {
            VisualizationType vizType = VisualizationType.AreaChart;
            if (uid == AREA_CHART_ID)
            {
                return VisualizationType.AreaChart;
            }
            else if (uid == BAR_CHART_ID)
            {
                return VisualizationType.BarChart;
            }
            else if (uid == BUBBLE_CHART_ID)
            {
                return VisualizationType.BubbleChart;
            }
            else if (uid == CANDLE_CHART_ID)
            {
                return VisualizationType.CandlestickChart;
            }
            else if (uid == COLUMN_CHART_ID)
            {
                return VisualizationType.ColumnChart;
            }
            else if (uid == COMPOSITE_CHART_ID)
            {
                return VisualizationType.CompositeChart;
            }
            else if (uid == DOUGHNUT_CHART_ID)
            {
                return VisualizationType.DoughnutChart;
            }
            else if (uid == FUNNEL_CHART_ID)
            {
                return VisualizationType.FunnelChart;
            }
            else if (uid == LINE_CHART_ID)
            {
                return VisualizationType.LineChart;
            }
            else if (uid == OHLC_CHART_ID)
            {
                return VisualizationType.OHLC_Chart;
            }
            else if (uid == PIE_CHART_ID)
            {
                return VisualizationType.PieChart;
            }
            else if (uid == POLARLINE_CHART_ID)
            {
                return VisualizationType.PolarLineChart;
            }
            else if (uid == RADIALLINE_CHART_ID)
            {
                return VisualizationType.RadialLineChart;
            }
            else if (uid == SCATTER_CHART_ID)
            {
                return VisualizationType.ScatterChart;
            }
            else if (uid == SPLINE_CHART_ID)
            {
                return VisualizationType.SplineChart;
            }
            else if (uid == SPLINE_AREA_CHART_ID)
            {
                return VisualizationType.SplineAreaChart;
            }
            else if (uid == STACK_AREA_CHART_ID)
            {
                return VisualizationType.StackedAreaChart;
            }
            else if (uid == STACK_BAR_CHART_ID)
            {
                return VisualizationType.StackedBarChart;
            }
            else if (uid == STACK_COL_CHART_ID)
            {
                return VisualizationType.StackedColumnChart;
            }
            else if (uid == STEP_AREA_CHART_ID)
            {
                return VisualizationType.StepAreaChart;
            }
            else if (uid == STEP_LINE_CHART_ID)
            {
                return VisualizationType.StepLineChart;
            }
            else if (uid == TIME_SERIES_CHART_ID)
            {
                return VisualizationType.TimeSeriesChart;
            }
            else if (uid == RADIAL_GAUGE_ID)
            {
                return VisualizationType.RadialGauge;
            }
            else if (uid == BULLET_GRAPH_ID)
            {
                return VisualizationType.BulletGraph;
            }
            else if (uid == LINEAR_GAUGE_ID)
            {
                return VisualizationType.LinearGauge;
            }
            else if (uid == LABEL_GUAGE_ID)
            {
                return VisualizationType.LabelGauge;
            }
            else if (uid == GRID_ID)
            {
                return VisualizationType.Grid;
            }
            else if (uid == TREE_MAP_ID)
            {
                return VisualizationType.TreeMap;
            }
            else if (uid == IMAGE_ID)
            {
                return VisualizationType.Image;
            }
            else if (uid == JSEXT_ID)
            {
                return VisualizationType.JSExtension;
            }
            else if (uid == MAP_ID)
            {
                return VisualizationType.Map;
            }
            else if (uid == HEAT_MAP_ID)
            {
                return VisualizationType.HeatMap;
            }
            else if (uid == CHOROPLETH_MAP_ID)
            {
                return VisualizationType.ChoroplethMap;
            }
            else if (uid == SCATTER_MAP_ID)
            {
                return VisualizationType.ScatterMap;
            }
            else if (uid == SINGLE_ROW_ID)
            {
                return VisualizationType.SingleRow;
            }
            else if (uid == RAW_DATA_ID)
            {
                return VisualizationType.RawData;
            }
            else if (uid == INDICATOR_ID)
            {
                return VisualizationType.Indicator;
            }
            else if (uid == INDICATOR_TARGET_ID)
            {
                return VisualizationType.IndicatorTarget;
            }
            else if (uid == PIVOT_ID)
            {
                return VisualizationType.Pivot;
            }
            else if (uid == SPARKLINE_ID)
            {
                return VisualizationType.Sparkline;
            }
            else if (uid == SCRIPT_R_ID)
            {
                return VisualizationType.ScriptR;
            }
            else if (uid == SCRIPT_PYTHON_ID)
            {
                return VisualizationType.ScriptPython;
            }
            else if (uid == TEXT_BOX_ID)
            {
                return VisualizationType.TextBox;
            }
            return vizType;
        }
        /// <summary>
        /// Maps a VisualizationType to its UID string, the key format used for vizConfigurations
        /// and for title localization. A type with no case returns null.
        /// </summary>
        public static string UniqueIdentifier(VisualizationType type)
        {
            string uniqueID = null;
            switch (type)
            {
                case VisualizationType.AreaChart:
                    uniqueID = AREA_CHART_ID;
                    break;
                case VisualizationType.BarChart:
                    uniqueID = BAR_CHART_ID;
                    break;
                case VisualizationType.BubbleChart:
                    uniqueID = BUBBLE_CHART_ID;
                    break;
                case VisualizationType.CandlestickChart:
                    uniqueID = CANDLE_CHART_ID;
                    break;
                case VisualizationType.ColumnChart:
                    uniqueID = COLUMN_CHART_ID;
                    break;
                case VisualizationType.CompositeChart:
                    uniqueID = COMPOSITE_CHART_ID;
                    break;
                case VisualizationType.DoughnutChart:
                    uniqueID = DOUGHNUT_CHART_ID;
                    break;
                case VisualizationType.FunnelChart:
                    uniqueID = FUNNEL_CHART_ID;
                    break;
                case VisualizationType.LineChart:
                    uniqueID = LINE_CHART_ID;
                    break;
                case VisualizationType.OHLC_Chart:
                    uniqueID = OHLC_CHART_ID;
                    break;
                case VisualizationType.PieChart:
                    uniqueID = PIE_CHART_ID;
                    break;
                case VisualizationType.PolarLineChart:
                    uniqueID = POLARLINE_CHART_ID;
                    break;
                case VisualizationType.RadialLineChart:
                    uniqueID = RADIALLINE_CHART_ID;
                    break;
                case VisualizationType.ScatterChart:
                    uniqueID = SCATTER_CHART_ID;
                    break;
                case VisualizationType.SplineChart:
                    uniqueID = SPLINE_CHART_ID;
                    break;
                case VisualizationType.SplineAreaChart:
                    uniqueID = SPLINE_AREA_CHART_ID;
                    break;
                case VisualizationType.StackedAreaChart:
                    uniqueID = STACK_AREA_CHART_ID;
                    break;
                case VisualizationType.StackedBarChart:
                    uniqueID = STACK_BAR_CHART_ID;
                    break;
                case VisualizationType.StackedColumnChart:
                    uniqueID = STACK_COL_CHART_ID;
                    break;
                case VisualizationType.StepAreaChart:
                    uniqueID = STEP_AREA_CHART_ID;
                    break;
                case VisualizationType.StepLineChart:
                    uniqueID = STEP_LINE_CHART_ID;
                    break;
                case VisualizationType.TimeSeriesChart:
                    uniqueID = TIME_SERIES_CHART_ID;
                    break;
                case VisualizationType.RadialGauge:
                    uniqueID = RADIAL_GAUGE_ID;
                    break;
                case VisualizationType.BulletGraph:
                    uniqueID = BULLET_GRAPH_ID;
                    break;
                case VisualizationType.LinearGauge:
                    uniqueID = LINEAR_GAUGE_ID;
                    break;
                case VisualizationType.LabelGauge:
                    uniqueID = LABEL_GUAGE_ID;
                    break;
                case VisualizationType.Grid:
                    uniqueID = GRID_ID;
                    break;
                case VisualizationType.TreeMap:
                    uniqueID = TREE_MAP_ID;
                    break;
                case VisualizationType.Image:
                    uniqueID = IMAGE_ID;
                    break;
                case VisualizationType.JSExtension:
                    uniqueID = JSEXT_ID;
                    break;
                case VisualizationType.Map:
                    uniqueID = MAP_ID;
                    break;
                case VisualizationType.HeatMap:
                    uniqueID = HEAT_MAP_ID;
                    break;
                case VisualizationType.ChoroplethMap:
                    uniqueID = CHOROPLETH_MAP_ID;
                    break;
                case VisualizationType.ScatterMap:
                    uniqueID = SCATTER_MAP_ID;
                    break;
                case VisualizationType.SingleRow:
                    uniqueID = SINGLE_ROW_ID;
                    break;
                case VisualizationType.RawData:
                    uniqueID = RAW_DATA_ID;
                    break;
                case VisualizationType.Indicator:
                    uniqueID = INDICATOR_ID;
                    break;
                case VisualizationType.IndicatorTarget:
                    uniqueID = INDICATOR_TARGET_ID;
                    break;
                case VisualizationType.Pivot:
                    uniqueID = PIVOT_ID;
                    break;
                case VisualizationType.Sparkline:
                    uniqueID = SPARKLINE_ID;
                    break;
                case VisualizationType.ScriptR:
                    uniqueID = SCRIPT_R_ID;
                    break;
                case VisualizationType.ScriptPython:
                    uniqueID = SCRIPT_PYTHON_ID;
                    break;
                case VisualizationType.TextBox:
                    uniqueID = TEXT_BOX_ID;
                    break;
            }
            return uniqueID;
        }
        /// <summary>
        /// Shorthand for the three-argument overload, asking for the colored icon rather than the
        /// grayscale one.
        /// </summary>
        public static PathIcon ResolveVisualizationIcon(string contextId, VisualizationType type)
        {
            return ResolveVisualizationIcon(contextId, type, false);
        }
        /// <summary>
        /// A configured title wins when present; otherwise the title is the localized UID of
        /// vizType. Only a null Title falls back, so an empty Title is returned as it is.
        /// </summary>
        public static string GetTitleOrDefault(RPChartTypeConfiguration config, VisualizationType vizType)
        {
            if (config != null && config.Title != null)
            {
                return config.Title;
            }

            string title = VisualizationHelper.ResolveTitle(VisualizationHelper.UniqueIdentifier(vizType));
            return title;
        }
        /// <summary>
        /// Follows the same fallback rule as GetTitleOrDefault, but for icons. A non-null
        /// configured icon wins; otherwise the built-in icon for vizType is resolved in color, not
        /// grayscale.
        /// </summary>
        public static PathIcon GetIconOrDefault(string contextId, RPChartTypeConfiguration config, VisualizationType vizType)
        {
            if (config != null && config.Icon != null)
            {
                return config.Icon;
            }

            PathIcon icon = VisualizationHelper.ResolveVisualizationIcon(contextId, vizType);
            return icon;
        }
        /// <summary>
        /// Picks the built-in icon for a type from the VizIcons set; some getters take contextId
        /// and others only the grayscale flag. Indicator and IndicatorTarget share the KPI icon,
        /// and RawData reuses the grid icon. A type with no case, such as TextBox, returns null.
        /// </summary>
        public static PathIcon ResolveVisualizationIcon(string contextId, VisualizationType type, bool grayscale)
        {
            switch (type)
            {
                case VisualizationType.AreaChart:
                    return VizIcons.Icons().GetAreaChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.BarChart:
                    return VizIcons.Icons().GetBarChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.BubbleChart:
                    return VizIcons.Icons().GetBubbleChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.CandlestickChart:
                    return VizIcons.Icons().GetCandleStickChartVisualizationIcon(grayscale);
                case VisualizationType.ColumnChart:
                    return VizIcons.Icons().GetColumnChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.CompositeChart:
                    return VizIcons.Icons().GetCompositeChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.DoughnutChart:
                    return VizIcons.Icons().GetDoughnutChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.FunnelChart:
                    return VizIcons.Icons().GetFunnelChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.LineChart:
                    return VizIcons.Icons().GetLineChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.OHLC_Chart:
                    return VizIcons.Icons().GetOhlcChartVisualizationIcon(grayscale);
                case VisualizationType.PieChart:
                    return VizIcons.Icons().GetPieChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.PolarLineChart:
                    return VizIcons.Icons().GetPolarLinesChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.RadialLineChart:
                    return VizIcons.Icons().GetRadialLinesChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.ScatterChart:
                    return VizIcons.Icons().GetScatterChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.SplineChart:
                    return VizIcons.Icons().GetSplineChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.SplineAreaChart:
                    return VizIcons.Icons().GetSplineAreaChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.StackedAreaChart:
                    return VizIcons.Icons().GetStackedAreaChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.StackedBarChart:
                    return VizIcons.Icons().GetStackedBarChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.StackedColumnChart:
                    return VizIcons.Icons().GetStackedColumnChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.StepAreaChart:
                    return VizIcons.Icons().GetStepAreaChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.StepLineChart:
                    return VizIcons.Icons().GetStepLineChartVisualizationIcon(contextId, grayscale);
                case VisualizationType.TimeSeriesChart:
                    return VizIcons.Icons().GetTimeseriesIcon(grayscale);
                case VisualizationType.RadialGauge:
                    return VizIcons.Icons().GetCircularGaugeVisualizationIcon(grayscale);
                case VisualizationType.BulletGraph:
                    return VizIcons.Icons().GetBulletGraphVisualizationIcon(grayscale);
                case VisualizationType.LinearGauge:
                    return VizIcons.Icons().GetLinearGaugeVisualizationIcon(grayscale);
                case VisualizationType.LabelGauge:
                    return VizIcons.Icons().GetTextGaugeVisualizationIcon(grayscale);
                case VisualizationType.Grid:
                    return VizIcons.Icons().GetGridVisualizationIcon(contextId, grayscale);
                case VisualizationType.TreeMap:
                    return VizIcons.Icons().GetTreeMapVisualizationIcon(contextId, grayscale);
                case VisualizationType.Image:
                    return VizIcons.Icons().GetWebViewVisualizationIcon(contextId, grayscale);
                case VisualizationType.JSExtension:
                    return VizIcons.Icons().GetCustomVisualizationIcon(contextId, grayscale);
                case VisualizationType.Map:
                    return VizIcons.Icons().GetMapVisualizationIcon(grayscale);
                case VisualizationType.HeatMap:
                    return VizIcons.Icons().GetHeatMapVisualizationIcon(grayscale);
                case VisualizationType.ChoroplethMap:
                    return VizIcons.Icons().GetChoroplethMapVisualizationIcon(grayscale);
                case VisualizationType.ScatterMap:
                    return VizIcons.Icons().GetScatterMapVisualizationIcon(grayscale);
                case VisualizationType.SingleRow:
                    return VizIcons.Icons().GetSingleRowVisualizationIcon(contextId, grayscale);
                case VisualizationType.Indicator:
                    return VizIcons.Icons().GetKpiVisualizationIcon(contextId, grayscale);
                case VisualizationType.IndicatorTarget:
                    return VizIcons.Icons().GetKpiVisualizationIcon(contextId, grayscale);
                case VisualizationType.Pivot: 
                    return VizIcons.Icons().GetPivotVisualizationIcon(contextId, grayscale);
                case VisualizationType.Sparkline:
                    return VizIcons.Icons().GetSparklinesVisualizationIcon(contextId, grayscale);
                case VisualizationType.RawData:
                    return VizIcons.Icons().GetGridVisualizationIcon(contextId, grayscale);
                case VisualizationType.ScriptR:
                    return VizIcons.Icons().GetScriptRVisualizationIcon(grayscale);
                case VisualizationType.ScriptPython:
                    return VizIcons.Icons().GetScriptPythonVisualizationIcon(grayscale);
                default:
                    return null;
            }
        }
        /// <summary>
        /// Creates the renderer object for a type. It reads four per-context switches from
        /// RVUtility: one for category, financial, composite and radial charts, one for gauges, one
        /// for scatter and bubble, and one for pie, doughnut and funnel. Each switch chooses
        /// between two implementations. Some kinds ignore the switches, and a type with no case
        /// returns null.
        /// </summary>
        public static BaseVisualization CreateVisualization(string contextId, VisualizationType type)
        {
            bool useDataChart = RVUtility.Utility(contextId).DataChartsEnabled();
            bool useDataChartGauges = RVUtility.Utility(contextId).DataChartsGaugesEnabled();
            bool useDataChartScatter = RVUtility.Utility(contextId).DataChartsScatterEnabled();
            bool useDataChartSliced = RVUtility.Utility(contextId).DataChartsSlicedEnabled();
            BaseVisualization viz = null;
            switch (type)
            {
                // Bar and stacked bar have their own renderer when data charts are off. With data
                // charts on, they share CategoryDataChartVisualization with the other category
                // kinds.
                case VisualizationType.BarChart:
                case VisualizationType.StackedBarChart:
                    if (useDataChart)
                    {
                        viz = new CategoryDataChartVisualization(contextId);
                    }
                    else
                    {
                        viz = new BarChartVisualization(contextId);
                    }
                    break;
                case VisualizationType.AreaChart:
                case VisualizationType.ColumnChart:
                case VisualizationType.LineChart:
                case VisualizationType.SplineChart:
                case VisualizationType.SplineAreaChart:
                case VisualizationType.StackedAreaChart:
                case VisualizationType.StackedColumnChart:
                case VisualizationType.StepAreaChart:
                case VisualizationType.StepLineChart:
                    if (useDataChart)
                    {
                        viz = new CategoryDataChartVisualization(contextId);
                    }
                    else
                    {
                        viz = new CategoryChartVisualization(contextId);
                    }
                    break;
                // Time series always uses the data-chart category renderer, even when the
                // data-chart switch is off.
                case VisualizationType.TimeSeriesChart:
                    viz = new CategoryDataChartVisualization(contextId);
                    break;
                // With data charts on, Candlestick and OHLC share FinancialVisualization, which is
                // given no item kind. The other renderer receives the kind as Candle or Bar.
                case VisualizationType.CandlestickChart:
                    if (useDataChart)
                    {
                        viz = new FinancialVisualization(contextId);
                    }
                    else
                    {
                        viz = new FinancialChartVisualization(contextId, FinancialDataItemType.Candle);
                    }
                    break;
                case VisualizationType.OHLC_Chart:
                    if (useDataChart)
                    {
                        viz = new FinancialVisualization(contextId);
                    }
                    else
                    {
                        viz = new FinancialChartVisualization(contextId, FinancialDataItemType.Bar);
                    }
                    break;
                case VisualizationType.CompositeChart:
                    if (useDataChart)
                    {
                        viz = new ComboDataChartVisualization(contextId);
                    }
                    else
                    {
                        viz = new CompositeChartVisualization(contextId);
                    }
                    break;
                // Pie, doughnut and funnel follow the sliced switch rather than the general
                // data-chart switch.
                case VisualizationType.DoughnutChart:
                    if (useDataChartSliced)
                    {
                        viz = new DonutVisualization(contextId);
                    }
                    else
                    {
                        viz = new DoughnutChartVisualization(contextId);
                    }
                    break;
                case VisualizationType.FunnelChart:
                    if (useDataChartSliced)
                    {
                        viz = new FunnelVisualization(contextId);
                    }
                    else
                    {
                        viz = new FunnelChartVisualization(contextId);
                    }
                    break;
                case VisualizationType.PieChart:
                    if (useDataChartSliced)
                    {
                        viz = new PieVisualization(contextId);
                    }
                    else
                    {
                        viz = new PieChartVisualization(contextId);
                    }
                    break;
                case VisualizationType.PolarLineChart:
                    viz = new PolarChartVisualization(contextId);
                    break;
                case VisualizationType.RadialLineChart:
                    if (useDataChart)
                    {
                        viz = new RadialDataChartVisualization(contextId);
                    }
                    else
                    {
                        viz = new RadialChartVisualization(contextId);
                    }
                    break;
                case VisualizationType.ScatterChart:
                    if (useDataChartScatter)
                    {
                        viz = new ScatterDataChartVisualization(contextId, type);
                    }
                    else
                    {
                        viz = new ScatterChartVisualization(contextId, ScatterDataItemType.Scatter);
                    }
                    break;
                case VisualizationType.BubbleChart:
                    if (useDataChartScatter)
                    {
                        viz = new ScatterDataChartVisualization(contextId, type);
                    }
                    else
                    {
                        viz = new ScatterChartVisualization(contextId, ScatterDataItemType.Bubble);
                    }
                    break;
                case VisualizationType.RadialGauge:
                    if (useDataChartGauges)
                    {
                        viz = new CircularGaugeVisualization(contextId);
                    }
                    else
                    {
                        viz = new RadialGaugeVisualization(contextId);
                    }
                    break;
                case VisualizationType.BulletGraph:
                    // With gauge data charts on, the bullet graph and the linear gauge share
                    // MultiGaugeVisualizationBase and are told apart by the type argument.
                    // Otherwise BulletGraphVisualization is used for both, with true for the
                    // bullet graph and false for the linear gauge.
                    if (useDataChartGauges)
                    {
                        viz = new MultiGaugeVisualizationBase(contextId, type);
                    }
                    else
                    {
                        viz = new BulletGraphVisualization(contextId, true);
                    }
                    break;
                case VisualizationType.LinearGauge:
                    if (useDataChartGauges)
                    {
                        viz = new MultiGaugeVisualizationBase(contextId, type);
                    }
                    else
                    {
                        viz = new BulletGraphVisualization(contextId, false);
                    }
                    break;
                case VisualizationType.LabelGauge:
                    viz = new LabelGaugeVisualization(contextId);
                    break;
                // RawData and Grid use the same grid renderer and differ only in the boolean;
                // Pivot also uses the Grid form with false.
                case VisualizationType.RawData:
                    viz = new GridVisualization(contextId, true);
                    break;
                case VisualizationType.Grid:
                    viz = new GridVisualization(contextId, false);
                    break;
                case VisualizationType.Indicator:
                    viz = new IndicatorVisualization(contextId);
                    break;
                case VisualizationType.IndicatorTarget:
                    viz = new IndicatorTargetVisualization(contextId);
                    break;
                case VisualizationType.TreeMap:
                    viz = new TreeMapVisualization(contextId);
                    break;
                case VisualizationType.Image:
                    viz = new AssetVisualization(contextId);
                    break;
                case VisualizationType.JSExtension:
                    viz = new JSExtensionVisualization(contextId);
                    break;
                // Map and HeatMap share MapVisualization.
                case VisualizationType.Map:
                case VisualizationType.HeatMap:
                    viz = new MapVisualization(contextId);
                    break;
                case VisualizationType.ChoroplethMap:
                    viz = new ChoroplathMapVisualization(contextId);
                    break;
                case VisualizationType.ScatterMap:
                    viz = new ScatterMapVisualization(contextId);
                    break;
                case VisualizationType.SingleRow:
                    viz = new SingleRowVisualization(contextId);
                    break;
                case VisualizationType.Pivot:
                    viz = new GridVisualization(contextId, false);
                    break;
                case VisualizationType.Sparkline:
                    viz = new SparklineVisualization(contextId);
                    break;
                case VisualizationType.TextBox:
                    viz = new TextBoxVisualization(contextId);
                    break;
                // R and Python scripts share one renderer. The language is carried by the Language
                // value that CreateSettings puts on the settings object.
                case VisualizationType.ScriptR:
                case VisualizationType.ScriptPython:
                    viz = new ScriptVisualization(contextId);
                    break;
            }
            return viz;
        }
        /// <summary>
        /// Maps the model trendline enum to the chart trendline enum value for value. Any unmatched
        /// value falls back to LinearFit.
        /// </summary>
        public static TrendlineType ResolveTrendlineType(DashboardTrendlineType type)
        {
            TrendlineType result = TrendlineType.LinearFit;
            switch (type)
            {
                case DashboardTrendlineType.CubicFit:
                    return TrendlineType.CubicFit;
                case DashboardTrendlineType.CumulativeAverage:
                    return TrendlineType.CumulativeAverage;
                case DashboardTrendlineType.ExponentialAverage:
                    return TrendlineType.ExponentialAverage;
                case DashboardTrendlineType.ExponentialFit:
                    return TrendlineType.ExponentialFit;
                case DashboardTrendlineType.LinearFit:
                    return TrendlineType.LinearFit;
                case DashboardTrendlineType.LogarithmicFit:
                    return TrendlineType.LogarithmicFit;
                case DashboardTrendlineType.ModifiedAverage:
                    return TrendlineType.ModifiedAverage;
                case DashboardTrendlineType.PowerLawFit:
                    return TrendlineType.PowerLawFit;
                case DashboardTrendlineType.QuadraticFit:
                    return TrendlineType.QuadraticFit;
                case DashboardTrendlineType.QuarticFit:
                    return TrendlineType.QuarticFit;
                case DashboardTrendlineType.SimpleAverage:
                    return TrendlineType.SimpleAverage;
                case DashboardTrendlineType.WeightedAverage:
                    return TrendlineType.WeightedAverage;
                default:
                    break;
            }
            return result;
        }
        /// <summary>
        /// Returns a localized display name for each trendline kind. Any value not listed gets the
        /// localized None label.
        /// </summary>
        public static string ResolveTrendlineTypeFriendlyName(DashboardTrendlineType type)
        {
            switch (type)
            {
                case DashboardTrendlineType.CubicFit:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CubicFit);
                case DashboardTrendlineType.CumulativeAverage:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CumulativeAverage);
                case DashboardTrendlineType.ExponentialAverage:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExponentialAverage);
                case DashboardTrendlineType.ExponentialFit:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExponentialFit);
                case DashboardTrendlineType.LinearFit:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LinearFit);
                case DashboardTrendlineType.LogarithmicFit:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LogarithmicFit);
                case DashboardTrendlineType.ModifiedAverage:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ModifiedAverage);
                case DashboardTrendlineType.PowerLawFit:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PowerLawFit);
                case DashboardTrendlineType.QuadraticFit:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QuadraticFit);
                case DashboardTrendlineType.QuarticFit:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QuarticFit);
                case DashboardTrendlineType.SimpleAverage:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SimpleAverage);
                case DashboardTrendlineType.WeightedAverage:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WeightedAverage);
                default:
                    break;
            }
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None);
        }
        /// <summary>
        /// Unlisted modes return an empty string rather than a localized label.
        /// </summary>
        public static string ResolveLabelDisplayModeFriendlyName(DashboardLabelDisplayMode type)
        {
            switch (type)
            {
                case DashboardLabelDisplayMode.Percentage:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Percentage);
                case DashboardLabelDisplayMode.Value:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Value);
                case DashboardLabelDisplayMode.ValueAndPercentage:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ValueAndPercentage);
                default:
                    break;
            }
            return "";
        }
        /// <summary>
        /// Returns an int color from the theme's conditional-formatting colors: Ok and Inherit use
        /// the high color, Error and Undefined the low color, Warning the mid color and None the
        /// none color. White is built directly. An unlisted value returns -1.
        /// </summary>
        public static int ResolveBandColor(DashboardBandColorType bandColor, DashboardTheme theme)
        {
            switch (bandColor)
            {
                case DashboardBandColorType.Ok:
                case DashboardBandColorType.Inherit:
                    return theme.CFHiColor;
                case DashboardBandColorType.Error:
                case DashboardBandColorType.Undefined:
                    return theme.CFLowColor;
                case DashboardBandColorType.Warning:
                    return theme.CFMidColor;
                case DashboardBandColorType.None:
                    return theme.CFNoneColor;
                case DashboardBandColorType.White:
                    // All four channel arguments are 255, so the result is opaque white whatever
                    // their order.
                    return ColorUtility.CreateColor(255, 255, 255, 255);
                default:
                    break;
            }
            return -1;
        }
        /// <summary>
        /// Undefined and any unlisted value are formatted as plain numbers.
        /// </summary>
        public static FormatSettingsNumberType ResolveFormattingType(DashboardNumberFormattingType modelType)
        {
            switch (modelType)
            {
                case DashboardNumberFormattingType.Number:
                case DashboardNumberFormattingType.Undefined:
                    return FormatSettingsNumberType.Number;
                case DashboardNumberFormattingType.Percentage:
                    return FormatSettingsNumberType.Percentage;
                case DashboardNumberFormattingType.Currency:
                    return FormatSettingsNumberType.Currency;
                default:
                    break;
            }
            return FormatSettingsNumberType.Number;
        }
        /// <summary>
        /// Default means parentheses, so only an explicit Minus selects the negative sign.
        /// </summary>
        public static FormatSettingsNegativeNumberMode ResolveNegativeFormatType(DashboardNegativeFormatType modelType)
        {
            switch (modelType)
            {
                case DashboardNegativeFormatType.Default:
                case DashboardNegativeFormatType.Parentheses:
                    return FormatSettingsNegativeNumberMode.Parentheses;
                case DashboardNegativeFormatType.Minus:
                    return FormatSettingsNegativeNumberMode.NegativeSymbol;
                default:
                    break;
            }
            return FormatSettingsNegativeNumberMode.Parentheses;
        }
        /// <summary>
        /// Unlisted shapes fall back to Square.
        /// </summary>
        public static GaugeShape ResolveGaugeShape(DashboardShapeType modelShape)
        {
            switch (modelShape)
            {
                case DashboardShapeType.Dash:
                    return GaugeShape.Dash;
                case DashboardShapeType.Circle:
                    return GaugeShape.Circle;
                case DashboardShapeType.RightTriangle:
                    return GaugeShape.RightTriangle;
                case DashboardShapeType.LeftTriangle:
                    return GaugeShape.LeftTriangle;
                case DashboardShapeType.UpTriangle:
                    return GaugeShape.UpTriangle;
                case DashboardShapeType.DownTriangle:
                    return GaugeShape.DownTriangle;
                default:
                    break;
            }
            return GaugeShape.Square;
        }

        /// <summary>
        /// Covers the same six shapes as ResolveGaugeShape, but an unlisted shape returns null
        /// instead of a square icon.
        /// </summary>
        public static PathIcon ResolveConditionalFormattingShape(DashboardShapeType modelShape)
        {
            switch (modelShape)
            {
                case DashboardShapeType.Dash:
                    return UIPathIcons.Icons().GetDashIcon();
                case DashboardShapeType.Circle:
                    return UIPathIcons.Icons().GetFilledCircleIcon();
                case DashboardShapeType.UpTriangle:
                    return UIPathIcons.Icons().GetCFUpTriangleIcon();
                case DashboardShapeType.DownTriangle:
                    return UIPathIcons.Icons().GetCFDownTriangleIcon();
                case DashboardShapeType.LeftTriangle:
                    return UIPathIcons.Icons().GetCFLeftTriangleIcon();
                case DashboardShapeType.RightTriangle:
                    return UIPathIcons.Icons().GetCFRightTriangleIcon();
                default:
                    break;
            }
            return null;
        }

        /// <summary>
        /// Unlisted modes keep the Value default.
        /// </summary>
        public static SliceLabelType ResolveSliceLabelType(DashboardLabelDisplayMode modelLabelType)
        {
            SliceLabelType result = SliceLabelType.Value;
            switch (modelLabelType)
            {
                case DashboardLabelDisplayMode.Value:
                    result = SliceLabelType.Value;
                    break;
                case DashboardLabelDisplayMode.Percentage:
                    result = SliceLabelType.Percentage;
                    break;
                case DashboardLabelDisplayMode.ValueAndPercentage:
                    result = SliceLabelType.ValueAndPercentage;
                    break;
                default:
                    break;
            }
            return result;
        }
        /// <summary>
        /// Maps to the WPF TextAlignment enum; unlisted values stay Left.
        /// </summary>
        public static System.Windows.TextAlignment ResolveTextAlignment(DashboardTextAlignment modelTextAlignment)
        {
            System.Windows.TextAlignment alignment = System.Windows.TextAlignment.Left;
            switch (modelTextAlignment)
            {
                case DashboardTextAlignment.Left:
                    alignment = System.Windows.TextAlignment.Left;
                    break;
                case DashboardTextAlignment.Center:
                    alignment = System.Windows.TextAlignment.Center;
                    break;
                case DashboardTextAlignment.Right:
                    alignment = System.Windows.TextAlignment.Right;
                    break;
                default:
                    break;
            }
            return alignment;
        }
        /// <summary>
        /// Font sizes come from the theme for contextId: Title uses FontSizeH4, Command uses
        /// FontSizeBody, and every other type uses FontSizeSecondary.
        /// </summary>
        public static int ResolveFontSize(string contextId, DashboardFontSizeType fontSizeType)
        {
            if (fontSizeType == DashboardFontSizeType.Title)
            {
                return ThemeManager.Theme(contextId).FontSizeH4;
            }
            else if (fontSizeType == DashboardFontSizeType.Command)
            {
                return ThemeManager.Theme(contextId).FontSizeBody;
            }
            return ThemeManager.Theme(contextId).FontSizeSecondary;
        }
        /// <summary>
        /// Converts a starting angle to the chart's angle by subtracting 90 modulo 360. For
        /// example, 0 gives 270, 45 gives 315, 90 gives 0 and 180 gives 90. For inputs from 0
        /// through 359, the result also stays within 0 through 359.
        /// </summary>
        public static int GetChartingDegreeFromStartingDegree(int startingDegree)
        {
            if (startingDegree < 90)
            {
                return 270 + startingDegree;
            }
            return startingDegree - 90;
        }
        /// <summary>
        /// Inverse of GetChartingDegreeFromStartingDegree, adding 90 modulo 360: 270 gives 0, 315
        /// gives 45, 0 gives 90 and 90 gives 180. Any angle from 0 through 359 survives a round
        /// trip through both methods unchanged.
        /// </summary>
        public static int GetStartingDegreeFromChartingDegree(int chartingDegree)
        {
            if (chartingDegree >= 270)
            {
                return chartingDegree - 270;
            }
            return chartingDegree + 90;
        }
        /// <summary>
        /// Formats the band value with double.ToString, which follows the current culture, and
        /// appends a percent sign for percentage bands. A value of 80 gives "80%" on a Percentage
        /// band and "80" on a Number band.
        /// </summary>
        public static string GetBandValueString(BandBase band)
        {
            string str = NativeDataLayerUtility.UnwrapDouble(band.Value).ToString();
            if (band.Type == DashboardBandType.Percentage)
            {
                str = str + "%";
            }
            return str;
        }
        /// <summary>
        /// Any type other than Number is labeled as a percentage.
        /// </summary>
        public static string GetDashboardBandTypeString(DashboardBandType bandType)
        {
            if (bandType == DashboardBandType.Number)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Number);
            }
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Percentage);
        }
        /// <summary>
        /// Any trigger other than Maximize is labeled as the on-click option.
        /// </summary>
        public static string GetDashboardActionTriggerTypeString(DashboardActionTriggerType triggerType)
        {
            if (triggerType == DashboardActionTriggerType.Maximize)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OnMaximizeFriendly);
            }
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OnClickFriendly);
        }
        /// <summary>
        /// Maps a stored chart type to the VisualizationType used by the UI. The three polar values
        /// collapse to PolarLineChart, the three radial values collapse to RadialLineChart, and any
        /// unlisted value becomes AreaChart. UpdateSettingsType covers the reverse direction.
        /// </summary>
        public static VisualizationType ConvertTolVisualizationType(DashboardChartType dashboardType)
        {
            switch (dashboardType)
            {
                case DashboardChartType.Area:
                    return VisualizationType.AreaChart;
                case DashboardChartType.Bar:
                    return VisualizationType.BarChart;
                case DashboardChartType.Bubble:
                    return VisualizationType.BubbleChart;
                case DashboardChartType.Candlestick:
                    return VisualizationType.CandlestickChart;
                case DashboardChartType.Column:
                    return VisualizationType.ColumnChart;
                case DashboardChartType.Composite:
                    return VisualizationType.CompositeChart;
                case DashboardChartType.Doughnut:
                    return VisualizationType.DoughnutChart;
                case DashboardChartType.Funnel:
                    return VisualizationType.FunnelChart;
                case DashboardChartType.Line:
                    return VisualizationType.LineChart;
                case DashboardChartType.OHLC:
                    return VisualizationType.OHLC_Chart;
                case DashboardChartType.Pie:
                    return VisualizationType.PieChart;
                case DashboardChartType.PolarArea:
                case DashboardChartType.PolarLine:
                case DashboardChartType.PolarPoint:
                    return VisualizationType.PolarLineChart;
                case DashboardChartType.RadialArea:
                case DashboardChartType.RadialLine:
                case DashboardChartType.RadialPoint:
                    return VisualizationType.RadialLineChart;
                case DashboardChartType.Scatter:
                    return VisualizationType.ScatterChart;
                case DashboardChartType.Spline:
                    return VisualizationType.SplineChart;
                case DashboardChartType.SplineArea:
                    return VisualizationType.SplineAreaChart;
                case DashboardChartType.StackArea:
                    return VisualizationType.StackedAreaChart;
                case DashboardChartType.StackBar:
                    return VisualizationType.StackedBarChart;
                case DashboardChartType.StackColumn:
                    return VisualizationType.StackedColumnChart;
                case DashboardChartType.StepArea:
                    return VisualizationType.StepAreaChart;
                case DashboardChartType.StepLine:
                    return VisualizationType.StepLineChart;
                case DashboardChartType.TimeSeries:
                    return VisualizationType.TimeSeriesChart;
            }
            return VisualizationType.AreaChart;
        }
        /// <summary>
        /// Chooses the series item type for category charts. Stacked area draws as Area and time
        /// series as Line. Anything unlisted, including bar, column and their stacked forms, draws
        /// as Column.
        /// </summary>
        public static CategoryDataItemType ConvertToCategoryDataItemType(VisualizationType vizType)
        {
            switch (vizType)
            {
                case VisualizationType.AreaChart:
                case VisualizationType.StackedAreaChart:
                    return CategoryDataItemType.Area;
                case VisualizationType.LineChart:
                case VisualizationType.TimeSeriesChart:
                    return CategoryDataItemType.Line;
                case VisualizationType.SplineChart:
                    return CategoryDataItemType.Spline;
                case VisualizationType.SplineAreaChart:
                    return CategoryDataItemType.SplineArea;
                case VisualizationType.StepLineChart:
                    return CategoryDataItemType.StepLine;
                case VisualizationType.StepAreaChart:
                    return CategoryDataItemType.StepArea;
                default:
                    break;
            }
            return CategoryDataItemType.Column;
        }

        /// <summary>
        /// Wraps the blocks' JSON objects in a new object under the key "blocks".
        /// GetRichFormattingBlocks reads the same key, so the two methods must agree on it. blocks
        /// must be non-null, and every element must be a CPRichTextFormattingBlock.
        /// </summary>
        public static JsonObjectWrapper GetRichFormattingObject(CPList blocks)
        {
            JsonObjectWrapper w = new JsonObjectWrapper();
            CPList blocksArr = new CPList();
            for (int i = 0, n = blocks.Count; i < n; i++)
            {
                CPRichTextFormattingBlock block = (CPRichTextFormattingBlock)blocks[i];
                blocksArr.Add(block.JSONObject);
            }
            w.JSONObject.SetValueForKey("blocks", blocksArr);
            return w;
        }
        /// <summary>
        /// Rebuilds formatting blocks from the "blocks" array written by GetRichFormattingObject. A
        /// null wrapper yields an empty list, so the result can always be iterated.
        /// </summary>
        public static CPList GetRichFormattingBlocks(JsonObjectWrapper o)
        {
            if (o == null)
            {
                return new CPList();
            }
            CPList blocksArr = o.JSONObject.ResolveListForKey("blocks");
            CPList results = new CPList();
            for (int i = 0, n = blocksArr.Count; i < n; i++)
            {
                results.Add(new CPRichTextFormattingBlock(CPJSONObject.CreateFromJSONObject(blocksArr[i])));
            }
            return results;
        }
        /// <summary>
        /// Only TextBox data specs are exempt; every other widget is reported as needing data,
        /// whatever its data spec.
        /// </summary>
        public static bool VisualizationRequiresData(Widget w)
        {
            // text box visualizations have static data.  Doesnt need s3 data retrieval.	
            if (w.DataSpec is TextBoxDataSpec)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// Picks a palette color for a series index. The base color is the theme color at
        /// startingOffset plus index, wrapped to the palette length, with a negative offset treated
        /// as 0. While index is below the palette size, the color is returned unchanged. Each later
        /// pass over the palette alternates between lightening and darkening, by a factor that
        /// rotates through 2, 1 and 3 times BRUSH_SHADING_FACTOR every two passes.
        /// </summary>
        public static int ResolveBrushForIndex(DashboardTheme theme, int startingOffset, int index)
        {
            int localOffset = startingOffset;
            if (localOffset < 0)
            {
                localOffset = 0;
            }
            // The palette must be non-empty; with zero colors, the division or the array access
            // below throws. The pass count comes from index alone, so startingOffset can wrap the
            // color slot without starting a shaded pass.
            int colorCount = theme.ChartColors.Length;
            // determine the color palette cycle
            int paletteCycle = index >= colorCount ? index / colorCount : 0;
            // offset it by the current series index
            localOffset += index;
            // adjust it to colorCount
            if (localOffset >= theme.ChartColors.Length)
            {
                // Take 10 colors, startingOffset 3 and index 12. The pass count is 12 / 10 = 1,
                // and the slot is (3 + 12) % 10 = 5.
                localOffset %= theme.ChartColors.Length;
            }
            // get the preset brush color
            int brushColor = theme.ChartColors[localOffset];
            // if we are not repeating have to toggle color here and return
            if (paletteCycle == 0)
            {
                // Pass 0 covers every index below the palette size, for any offset, so these
                // colors are the theme's own.
                return brushColor;
            }
            // need to lighten or darken
            bool shouldDarken = paletteCycle % 2 == 1 ? !theme.HasMostlyDarkColors : theme.HasMostlyDarkColors;
            // Odd passes shade away from the theme's tone and even passes toward it. A theme with
            // mostly dark colors is lightened on pass 1 and darkened on pass 2; a light theme gets
            // the reverse.
            int[] paletteShadingRotation = { 2, 1, 3 };
            // Passes 1 and 2 use rotation slot 0, passes 3 and 4 slot 1, and passes 5 and 6 slot
            // 2, after which the cycle repeats. With the default .05 the factors are .10, .05 and
            // .15. In the example above, the color at slot 5 is shaded by .10 on pass 1.
            int paletteShadeRotation = ((paletteCycle - 1) / 2) % paletteShadingRotation.Length;
            double shadingFactor = BRUSH_SHADING_FACTOR * paletteShadingRotation[paletteShadeRotation];
            brushColor = shouldDarken ? ColorUtility.DarkenColor(brushColor, shadingFactor) : ColorUtility.LightenColor(brushColor, shadingFactor);
            return brushColor;
        }
        /// <summary>
        /// When vizType is RawData, initialVizType is tested instead. Forecasting and linear
        /// regression allow the same nine chart kinds, which include bar charts. The outliers check
        /// swaps bar charts for scatter charts, and the stacked kinds are excluded from all three
        /// checks.
        /// </summary>
        public static bool IsForecastingOptionAvailableForVisualizationType(VisualizationType initialVizType, VisualizationType vizType)
        {
            VisualizationType effectiveType = (vizType == VisualizationType.RawData) ? initialVizType : vizType;
            switch (effectiveType)
            {
                case VisualizationType.AreaChart:
                case VisualizationType.ColumnChart:
                case VisualizationType.BarChart:
                case VisualizationType.LineChart:
                case VisualizationType.SplineChart:
                case VisualizationType.SplineAreaChart:
                case VisualizationType.StepAreaChart:
                case VisualizationType.StepLineChart:
                case VisualizationType.TimeSeriesChart:
                    return true;
            }
            return false;
        }
        /// <summary>
        /// Uses the same case list as IsForecastingOptionAvailableForVisualizationType, so the two
        /// methods give equal answers for every input.
        /// </summary>
        public static bool IsLinearRegressionOptionAvailableForVisualizationType(VisualizationType initialVizType, VisualizationType vizType)
        {
            VisualizationType effectiveType = (vizType == VisualizationType.RawData) ? initialVizType : vizType;
            switch (effectiveType)
            {
                case VisualizationType.AreaChart:
                case VisualizationType.ColumnChart:
                case VisualizationType.BarChart:
                case VisualizationType.LineChart:
                case VisualizationType.SplineChart:
                case VisualizationType.SplineAreaChart:
                case VisualizationType.StepAreaChart:
                case VisualizationType.StepLineChart:
                case VisualizationType.TimeSeriesChart:
                    return true;
                default:
                    break;
            }
            return false;
        }
        /// <summary>
        /// Unlike the other two checks, this one excludes bar charts and includes scatter charts.
        /// </summary>
        public static bool IsOutliersOptionAvailableForVisualizationType(VisualizationType initialVizType, VisualizationType vizType)
        {
            VisualizationType effectiveType = (vizType == VisualizationType.RawData) ? initialVizType : vizType;
            switch (effectiveType)
            {
                case VisualizationType.AreaChart:
                case VisualizationType.ColumnChart:
                case VisualizationType.LineChart:
                case VisualizationType.ScatterChart:
                case VisualizationType.SplineChart:
                case VisualizationType.SplineAreaChart:
                case VisualizationType.StepAreaChart:
                case VisualizationType.StepLineChart:
                case VisualizationType.TimeSeriesChart:
                    return true;
            }
            return false;
        }
        /// <summary>
        /// Single-type form that tests one type as both the initial and the current type.
        /// </summary>
        public static bool IsStatisticalFunctionsAvailableForVisualization(VisualizationType initialVizType)
        {
            return IsStatisticalFunctionsAvailableForVisualization(initialVizType, initialVizType);
        }
        /// <summary>
        /// Returns true when any of the three statistical options applies. ScatterChart, for
        /// example, fails forecasting and regression but passes the outliers check, so the result
        /// is true. PieChart fails all three.
        /// </summary>
        public static bool IsStatisticalFunctionsAvailableForVisualization(VisualizationType initialVizType, VisualizationType vizType)
        {
            bool isForecastingAvailable = VisualizationHelper.IsForecastingOptionAvailableForVisualizationType(initialVizType, vizType);
            bool isLinRegressionAvailable = VisualizationHelper.IsLinearRegressionOptionAvailableForVisualizationType(initialVizType, vizType);
            bool isOutliersAvailable = VisualizationHelper.IsOutliersOptionAvailableForVisualizationType(initialVizType, vizType);
            bool result = isForecastingAvailable || isLinRegressionAvailable || isOutliersAvailable;
            return result;
        }
        /// <summary>
        /// Attaches one forecast-related column to the ForecastSeriesData entry for the source
        /// column it references, creating that entry on first sight. Across calls, the forecast,
        /// lower and upper columns of one source thus meet in a single entry within forecastData.
        /// The column's ReferencedColumn attribute names the source. When the attribute is missing,
        /// or does not resolve to a column index, the call does nothing.
        /// </summary>
        public static void ProcessForecastColumn(IDataTableResult data, CPList forecastData, TableColumn forecastColumn, object[] labels, double[] values, string label, int seriesIndex)
        {
            string referencedColumn = (string)forecastColumn.Attributes.GetObjectValue("ReferencedColumn");
            if (referencedColumn == null)
            {
                return;
            }
            int srcColumn = DataTableResultHelper.ResolveColumnIndexForFieldName(data, referencedColumn);
            if (srcColumn < 0)
            {
                return;
            }
            // A linear search finds any entry already keyed on this source column index. Entries
            // therefore stay unique per source column, whatever order the three kinds of forecast
            // column arrive in.
            ForecastSeriesData toCheck = null;
            for (int j = 0, n = forecastData.Count; j < n; j++)
            {
                ForecastSeriesData f = (ForecastSeriesData)forecastData[j];
                if (f.srcColumnIndex == srcColumn)
                {
                    toCheck = f;
                    break;
                }
            }
            // A new entry captures the source column, the labels and seriesIndex from the first
            // forecast column seen. Later columns for the same source only fill in arrays and do
            // not change these values.
            if (toCheck == null)
            {
                toCheck = new ForecastSeriesData(srcColumn, data.Table.GetColumn(srcColumn), labels, seriesIndex);
                forecastData.Add(toCheck);
            }
            // The features are tested in the order value, lower, upper, so a column carrying more
            // than one of them fills only the first matching slot. Only the value column supplies
            // the column object and the title. A column with none of the three features still
            // leaves behind the entry created above.
            if (forecastColumn.HasFeature("FeatureForecastValue"))
            {
                toCheck.forecastColumn = forecastColumn;
                toCheck.forecastColumnTitle = label;
                toCheck.forecast = values;
            }
            else if (forecastColumn.HasFeature("FeatureForecastLower"))
            {
                toCheck.lower = values;
            }
            else if (forecastColumn.HasFeature("FeatureForecastUpper"))
            {
                toCheck.upper = values;
            }
        }
        /// <summary>
        /// For visualizations that do not support a forecast for the current period, blanks the
        /// first non-NaN value. For example, [NaN, NaN, 5, 6] becomes [NaN, NaN, NaN, 6]. When the
        /// visualization supports it, or no value is non-NaN, the input array itself is returned.
        /// </summary>
        public static double[] ProcessForecastDataForVisualization(double[] data, VisualizationType vizType)
        {
            if (ForecastForCurrentPeriodSupportedInVisualization(vizType))
            {
                return data;
            }
            int fIndex = -1;
            for (int i = 0, n = data.Length; i < n; i++)
            {
                if (!double.IsNaN(data[i]))
                {
                    fIndex = i;
                    break;
                }
            }
            // do the swap here - we do not care about the current period forecast if the visualization
            // does not support it (i.e. it's a bar or column chart)
            if (fIndex >= 0)
            {
                // The NaN is written into the array returned by ArrayUtility.CopyDoubleArray, and
                // that array is the one returned.
                double[] copy = ArrayUtility.CopyDoubleArray(data);
                copy[fIndex] = double.NaN;
                return copy;
            }
            return data;
        }
        /// <summary>
        /// Only the four bar and column kinds, stacked or not, answer false. Every other type,
        /// including non-chart ones, answers true.
        /// </summary>
        private static bool ForecastForCurrentPeriodSupportedInVisualization(VisualizationType vizType)
        {
            switch (vizType)
            {
                case VisualizationType.BarChart:
                case VisualizationType.ColumnChart:
                case VisualizationType.StackedBarChart:
                case VisualizationType.StackedColumnChart:
                    // no need to do anything, but we may want to have the capability in the future.
                    // could show the upper+lower in a combination visualization or error bars.
                    return false;
            }
            return true;
        }
        /// <summary>
        /// Chooses a grid cell's background. When DataSpevelviDex.IsForecastingEnabled or
        /// IsLinearRegressionWithForecastEnabled returns true for the widget, rows alternate
        /// between two forecast colors and highlighting is ignored. Otherwise a highlighted cell
        /// gets the theme highlight color and any other cell gets defaultColor. For example, in the
        /// forecast case row 0 gets ForecastColorMain and row 1 gets ForecastColorAlt.
        /// </summary>
        public static int GetBackgroundColorForHighlightedCell(Widget widget, DashboardTheme theme, IDataTableResult data, int row, int column, int defaultColor)
        {
            if (DataSpevelviDex.IsForecastingEnabled(widget) || DataSpevelviDex.IsLinearRegressionWithForecastEnabled(widget))
            {
                if (row % 2 != 0)
                {
                    return theme.ForecastColorAlt;
                }
                else
                {
                    return theme.ForecastColorMain;
                }
            }
            else if (DataTableResultHelper.IsHighlightedCell(data, row, column))
            {
                return theme.HighlightColor;
            }
            return defaultColor;
        }
        /// <summary>
        /// Only time series, line, spline and step line charts allow a forecast range; area and bar
        /// kinds do not.
        /// </summary>
        public static bool IsForecastRangeSupportedInVisualization(VisualizationType type)
        {
            switch (type)
            {
                case VisualizationType.TimeSeriesChart:
                case VisualizationType.LineChart:
                case VisualizationType.SplineChart:
                case VisualizationType.StepLineChart:
                    return true;
            }
            return false;
        }
        /// <summary>
        /// Writes the colorization mode as a fixed string. GetColorizationType parses the same
        /// literals, so any change here must be mirrored there. Unset and unlisted values give
        /// "UNSET", which the parser does not recognize and reads back as RangeOfValues.
        /// </summary>
        public static string GetColorizationTypeString(MapColorizationType colorizationType)
        {
            switch (colorizationType)
            {
                case MapColorizationType.Single:
                    return "SINGLE";
                case MapColorizationType.RangeOfValues:
                    return "BUCKETING";
                case MapColorizationType.CategoryGrouping:
                    return "CATEGORY GROUPNG";
                case MapColorizationType.Interpolation:
                    return "INTERPOLATION";
                case MapColorizationType.ConditionalFormatting:
                    return "CONDITIONAL FORMATTING";
                case MapColorizationType.Unset:
                default:
                    return "UNSET";
            }
        }
        /// <summary>
        /// Matches exactly and case-sensitively against the strings GetColorizationTypeString
        /// writes. Null, "UNSET" and any other string give RangeOfValues.
        /// </summary>
        public static MapColorizationType GetColorizationType(string stringVal)
        {
            switch (stringVal)
            {
                case "SINGLE":
                    return MapColorizationType.Single;
                case "BUCKETING":
                    return MapColorizationType.RangeOfValues;
                case "CATEGORY GROUPNG":
                    return MapColorizationType.CategoryGrouping;
                case "INTERPOLATION":
                    return MapColorizationType.Interpolation;
                case "CONDITIONAL FORMATTING":
                    return MapColorizationType.ConditionalFormatting;
                default:
                    break;
            }
            return MapColorizationType.RangeOfValues;
        }
        /// <summary>
        /// Unlisted values write "UNSET", which GetChoroplethLabelVisibility reads back as
        /// HasValues.
        /// </summary>
        public static string GetChoroplethLabelVisibilityString(ChoroplethLabelVisibility labelVisibility)
        {
            switch (labelVisibility)
            {
                case ChoroplethLabelVisibility.None:
                    return "NONE";
                case ChoroplethLabelVisibility.HasValues:
                    return "HAS VALUES";
                case ChoroplethLabelVisibility.All:
                    return "ALL";
                default:
                    break;
            }
            return "UNSET";
        }
        /// <summary>
        /// Parses the strings written above exactly and case-sensitively. Unknown or null input
        /// falls back to HasValues.
        /// </summary>
        public static ChoroplethLabelVisibility GetChoroplethLabelVisibility(string stringVal)
        {
            switch (stringVal)
            {
                case "NONE":
                    return ChoroplethLabelVisibility.None;
                case "HAS VALUES":
                    return ChoroplethLabelVisibility.HasValues;
                case "ALL":
                    return ChoroplethLabelVisibility.All;
                default:
                    break;
            }
            return ChoroplethLabelVisibility.HasValues;
        }
        /// <summary>
        /// Unlisted styles write "UNSET", which GetChoroplethLabelStyle reads back as Abbreviation.
        /// </summary>
        public static string GetChoroplethLabelStyleString(ChoroplethLabelStyle labelStyle)
        {
            switch (labelStyle)
            {
                case ChoroplethLabelStyle.Abbreviation:
                    return "ABBREVIATION";
                case ChoroplethLabelStyle.FullName:
                    return "FULL NAME";
                case ChoroplethLabelStyle.Values:
                    return "VALUES";
                case ChoroplethLabelStyle.MapColors:
                    return "MAP COLORS";
                default:
                    break;
            }
            return "UNSET";
        }
        /// <summary>
        /// Unknown or null input falls back to Abbreviation.
        /// </summary>
        public static ChoroplethLabelStyle GetChoroplethLabelStyle(string stringVal)
        {
            switch (stringVal)
            {
                case "ABBREVIATION":
                    return ChoroplethLabelStyle.Abbreviation;
                case "FULL NAME":
                    return ChoroplethLabelStyle.FullName;
                case "VALUES":
                    return ChoroplethLabelStyle.Values;
                case "MAP COLORS":
                    return ChoroplethLabelStyle.MapColors;
                default:
                    break;
            }
            return ChoroplethLabelStyle.Abbreviation;
        }
        /// <summary>
        /// Only Lowest maps to Lowest; Undefined and anything else mean Highest.
        /// </summary>
        public static ChoroplethMapColorType ResolveMapColorType(DashboardChoroplethMapColorType mapColorType)
        {
            switch (mapColorType)
            {
                case DashboardChoroplethMapColorType.Undefined:
                case DashboardChoroplethMapColorType.Highest:
                    return ChoroplethMapColorType.Highest;
                case DashboardChoroplethMapColorType.Lowest:
                    return ChoroplethMapColorType.Lowest;
            }
            return ChoroplethMapColorType.Highest;
        }
        /// <summary>
        /// Single and any unlisted mode use Single.
        /// </summary>
        public static MapColorizationType GetMapColorizationType(DashboardScatterMapColorizationModeType mode)
        {
            switch(mode)
            {
                case DashboardScatterMapColorizationModeType.ConditionalFormatting: 
                    return MapColorizationType.ConditionalFormatting;
                case DashboardScatterMapColorizationModeType.RangeOfValues:
                    return MapColorizationType.RangeOfValues;
                case DashboardScatterMapColorizationModeType.Single: 
                default: 
                    return MapColorizationType.Single;
            }
        }
        /// <summary>
        /// Writes the imagery type by its name; an unlisted value writes "None".
        /// </summary>
        public static string GetImageryTypeString(MapImageryType type)
        {
            switch (type)
            {
                case MapImageryType.Unset:
                    return "Unset";
                case MapImageryType.None:
                    return "None";
                case MapImageryType.Esri:
                    return "Esri";
                case MapImageryType.Bing:
                    return "Bing";
                case MapImageryType.MapBox:
                    return "MapBox";
                default:
                    break;
            }
            return "None";
        }
        /// <summary>
        /// A null string is read as Unset, while an unknown non-null string is read as None, so the
        /// two cases stay distinguishable. The match is exact and case-sensitive.
        /// </summary>
        public static MapImageryType GetImageryType(string stringVal)
        {
            if (stringVal == null)
            {
                return MapImageryType.Unset;
            }
            switch (stringVal)
            {
                case "Unset":
                    return MapImageryType.Unset;
                case "None":
                    return MapImageryType.None;
                case "Esri":
                    return MapImageryType.Esri;
                case "Bing":
                    return MapImageryType.Bing;
                case "MapBox":
                    return MapImageryType.MapBox;
                default: break;
            }
            return MapImageryType.None;
        }
        /// <summary>
        /// Cycles through ten marker symbols by index modulo 10, so series 13 gets Diamond, the
        /// same as series 3. A negative index gives a negative remainder in C#, which reaches the
        /// default and returns Circle.
        /// </summary>
        public static MarkerSymbol GetMarkerSymbolForIndex(int index)
        {
            switch (index % 10)
            {
                case 0:
                    return MarkerSymbol.Circle;
                case 1:
                    return MarkerSymbol.Triangle;
                case 2:
                    return MarkerSymbol.Square;
                case 3:
                    return MarkerSymbol.Diamond;
                case 4:
                    return MarkerSymbol.Pyramid;
                case 5:
                    return MarkerSymbol.Pentagon;
                case 6:
                    return MarkerSymbol.Hexagon;
                case 7:
                    return MarkerSymbol.Tetragram;
                case 8:
                    return MarkerSymbol.Pentagram;
                case 9:
                    return MarkerSymbol.Hexagram;
                default:
                    break;
            }
            return MarkerSymbol.Circle;
        }

        
        // Sizing information from Bootstrap v4 library responsive breakpoints
        // Can be found with slight revisions (deprecating ExtraSmall, and Small) in July 2021 at https://getbootstrap.com/docs/5.3/layout/breakpoints/#available-breakpoints
        // @breakpoints: ( xs: 0, sm: 320px, md: 576px, lg: 768px, xl: 992px, xxl: 1200px );
        public static VisualizationSizeSpecification GetVisualizationSizeFormat(double width)
        {
            // Each lower-bound test repeats what the failed test before it already guarantees. A
            // NaN width fails every comparison and ends in ExtraLarge.
            if (width < 320) return VisualizationSizeSpecification.ExtraExtraSmall;         // smaller than 320 -- ExtraExtraSmall (Equal to NONE)
            else if (width >= 320 && width < 576) return VisualizationSizeSpecification.ExtraSmall; // >= 320 and < 576 -- ExtraSmall
            else if (width >= 576 && width < 768) return VisualizationSizeSpecification.Small;      // >= 576 and < 768 -- Small
            else if (width >= 768 && width < 992) return VisualizationSizeSpecification.Medium;     // >= 768 and < 992 -- Medium
            else if (width >= 992 && width < 1200) return VisualizationSizeSpecification.Large;      // >= 992 and < 1200 -- Large
            else return VisualizationSizeSpecification.ExtraLarge;                                   // 1200 or larger -- ExtraLarge
        }
        /// <summary>
        /// The checks below add up to this rule: ExtraExtraSmall never shows markers, ExtraSmall
        /// shows them for up to 12 items, Small up to 20, Medium up to 40, and Large or ExtraLarge
        /// up to 70. Above 70 items, no size shows them. For example, Medium with 30 items passes
        /// the 40-item check and returns true. Medium with 50 items fails that check and is
        /// excluded from the 70-item check, so it returns false.
        /// </summary>
        public static bool ShouldDisplayMarkersForSizeSpecification(VisualizationSizeSpecification sizeSpecification, int totalDataItems)
        {
            //
            // This is intended to be a proposed solution to the issue that if we are using visualization with a lot of Categories we do not want to show the markers at all,
            // otherwise the graph will be unreadable at all. Based on the targeted visualization width we are going to have a different behaviour, as follows:
            //
            // WIDTH (IN PX) >= | X <= | totalDataItems <= | DISPLAY MARKERS
            // 0                | 320  | 12                | YES
            // 320              | 576  | 20                | YES
            // 576              | 768  | 40                | YES
            // 768              | 992  | 70                | YES
            //
            // In all other cases the markers will not be shown so we avoid performance issues.
            //

            if (totalDataItems > 70) {
                // This runs first, so large data sets return false before any size test.
                return false;
            }

            if (totalDataItems <= 12 && sizeSpecification != VisualizationSizeSpecification.ExtraExtraSmall)
            {
                return true;
            }

            // Takes in Small and up for counts from 13 through 20; ExtraSmall reaches here only
            // with more than 12 items and is rejected.
            if (totalDataItems <= 20 && sizeSpecification != VisualizationSizeSpecification.ExtraExtraSmall && sizeSpecification != VisualizationSizeSpecification.ExtraSmall)
            {
                return true;
            }

            if (totalDataItems <= 40 && sizeSpecification != VisualizationSizeSpecification.ExtraExtraSmall &&
                sizeSpecification != VisualizationSizeSpecification.ExtraSmall && sizeSpecification != VisualizationSizeSpecification.Small)
            {
                return true;
            }

            if (
                totalDataItems <= 70 && sizeSpecification != VisualizationSizeSpecification.ExtraExtraSmall &&
                sizeSpecification != VisualizationSizeSpecification.ExtraSmall && sizeSpecification != VisualizationSizeSpecification.Small &&
                sizeSpecification != VisualizationSizeSpecification.Medium
            ) {
                // Only Large and ExtraLarge pass this last test, for counts from 41 through 70.
                return true;
            }

            return false;
        }

    }
}
