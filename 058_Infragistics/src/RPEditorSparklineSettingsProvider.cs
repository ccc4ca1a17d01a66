/*
 * Builds the editor settings list for sparkline grids on top of the grid provider, hiding the
 * fix-first-column and grand-totals options and appending a spacer and the sparkline entries.
 * Chart type, last-values and difference columns, and the positive color are read from and written
 * to SparklineSettings, and each of those changes calls NotifySettingsUpdated. The period count
 * and date aggregation live on the data spec instead: their handlers change _vizSpec and call
 * NotifyVizSpecUpdated. An XMLA data spec gets a plain numeric period count, and any other spec
 * gets a numeric entry paired with a popup for picking the date aggregation.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSparklineSettingsProvider : RPEditorGridSettingsProvider
    {
        public RPEditorSparklineSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings)
        {
        }

        /// <summary>
        /// A direct cast, so this provider requires the settings passed to the constructor to be
        /// SparklineVisualizationSettings, or any access throws InvalidCastException.
        /// </summary>
        public SparklineVisualizationSettings SparklineSettings => (SparklineVisualizationSettings)_settings;

        /// <summary>
        /// Both grid options are hidden for every grid type, so the inherited list leaves them out.
        /// </summary>
        protected override bool ShowFixFirstColumn(VisualizationType gridType)
        {
            return false;
        }

        protected override bool ShowGrandTotalsOption(VisualizationType gridType)
        {
            return false;
        }

        public override CPList ResolveSettingsList()
        {
            CPList returnList = base.ResolveSettingsList();

            // A spacer entry with no callbacks separates the inherited grid entries from the
            // sparkline ones.
            returnList.Add(RPEditorSettingsInfo.CreateProperty(null, "", RPEditorSettingsDisplayValueType.Spacer, null, null));

            //chart type picker
            returnList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SparklinesChartType, "", RPEditorSettingsDisplayValueType.String, c => ShowChartTypeList((RPEditorSettingsBaseCell)c), i => SetupChartType((RPEditorSettingsInfo)i)));

            // The XMLA check needs the widget, its DataSpec and IsXmla all to be set. Otherwise
            // the aggregation variant is used, which also covers a missing widget.
            if (WidgetProxy.Widget != null && WidgetProxy.Widget.DataSpec != null && WidgetProxy.Widget.DataSpec.IsXmla)
            {
                returnList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SparklinesNumberOfPeriods, "", RPEditorSettingsDisplayValueType.Numeric, i => ShowLastChanged((RPEditorSettingsInfo)i), i => SetupShowLast((RPEditorSettingsInfo)i)));
            }
            else
            {
                // show last aggregation
                returnList.Add(RPEditorSettingsInfo.CreateNumericWithSelectionProperty(EMLocalizationKeys.SparklinesShowLast, "", c => ShowDateAggregationList((RPEditorSettingsBaseCell)c), i => SetupShowLastWithAggregation((RPEditorSettingsInfo)i), i => ShowLastChanged((RPEditorSettingsInfo)i)));
            }

            // show last columns
            returnList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SparklinesShowLastValues, "", RPEditorSettingsDisplayValueType.Bool, i => ShowLastValuesColumnsChanged((RPEditorSettingsInfo)i), i => SetupShowLastValuesColumns((RPEditorSettingsInfo)i)));

            // show difference columns
            returnList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SparklinesShowDifference, "", RPEditorSettingsDisplayValueType.Bool, i => ShowDifferenceChanged((RPEditorSettingsInfo)i), i => SetupShowDifference((RPEditorSettingsInfo)i)));

            // color
            returnList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SparklinesPositiveColor, "", RPEditorSettingsDisplayValueType.String, c => ShowColorList((RPEditorSettingsBaseCell)c), i => SetupColor((RPEditorSettingsInfo)i)));

            return returnList;
        }

        private void SetupChartType(RPEditorSettingsInfo info)
        {
            DashboardChartType currentValue = SparklineSettings.ChartType;

            // Any chart type other than Line or Area is shown as Line. SparklineSettings is not
            // changed here, so the stored value stays as it is until the user picks from the list.
            if (currentValue != DashboardChartType.Line && currentValue != DashboardChartType.Area)
                currentValue = DashboardChartType.Line;

            string displayValue = DashboardEnumSerialization.WriteChartType(currentValue);

            // The icon comes from the matching visualization type, so a Line sparkline shows the
            // line chart icon and an Area sparkline shows the area chart icon.
            info.SelectionIcon = VisualizationHelper.ResolveVisualizationIcon(ContextId, currentValue == DashboardChartType.Line ? VisualizationType.LineChart : VisualizationType.AreaChart);
            info.SelectionIconOutlineOnly = false;
        }

        private void ShowChartTypeList(RPEditorSettingsBaseCell cell)
        {
            CPList lst = new CPList();

            DashboardChartType currentValue = SparklineSettings.ChartType;

            lst.Add(CreateItemForChartType(DashboardChartType.Line, VisualizationHelper.ResolveVisualizationIcon(ContextId, VisualizationType.LineChart), cell.CurrentHeight, currentValue));
            lst.Add(CreateItemForChartType(DashboardChartType.Area, VisualizationHelper.ResolveVisualizationIcon(ContextId, VisualizationType.AreaChart), cell.CurrentHeight, currentValue));

            cell.ShowCellPopup(lst);
        }

        private CPPopupListItem CreateItemForChartType(DashboardChartType type, PathIcon icon, double height, DashboardChartType currentType)
        {
            // The serialized chart type is both the localization key for the label and the value
            // returned on selection, which ChartTypeSelected parses back.
            string settingsValue = DashboardEnumSerialization.WriteChartType(type);
            string displayValue = NativeEMLocalizeUtil.Localize(settingsValue);

            return new CPPopupListItem(ContextId, icon, 0, displayValue, currentType == type, settingsValue, height, o =>
            {
                ChartTypeSelected((string)o);
                return true;
            });
        }

        private void ChartTypeSelected(string type)
        {
            DashboardChartType newValue = DashboardEnumDeserialization.ReadChartType(type);
            SparklineSettings.ChartType = newValue;
            NotifySettingsUpdated(true);
        }

        private DashboardDateAggregationType GetCurrentDateAggregation()
        {
            // Only the five NoByDraw indicator types map to an aggregation, and any other
            // indicator type reads as Month. GetIndicatorType is the reverse mapping.
            SparklineVisualizationDataSpec spec = (SparklineVisualizationDataSpec)_vizSpec;
            switch (spec.IndicatorType)
            {
                case DashboardIndicatorVisualizationType.YearSparkNoByDraw:
                    return DashboardDateAggregationType.Year;
                case DashboardIndicatorVisualizationType.QuarterSparkNoByDraw:
                    return DashboardDateAggregationType.Quarter;
                case DashboardIndicatorVisualizationType.MonthSparkNoByDraw:
                    return DashboardDateAggregationType.Month;
                case DashboardIndicatorVisualizationType.WeekSparkNoByDraw:
                    return DashboardDateAggregationType.Week;
                case DashboardIndicatorVisualizationType.DaySparkNoByDraw:
                    return DashboardDateAggregationType.Day;
            }

            return DashboardDateAggregationType.Month;
        }

        private DashboardIndicatorVisualizationType GetIndicatorType(DashboardDateAggregationType type)
        {
            // Any aggregation outside the five handled cases maps to the month indicator, matching
            // the Month fallback in GetCurrentDateAggregation.
            switch (type)
            {
                case DashboardDateAggregationType.Year:
                    return DashboardIndicatorVisualizationType.YearSparkNoByDraw;
                case DashboardDateAggregationType.Quarter:
                    return DashboardIndicatorVisualizationType.QuarterSparkNoByDraw;
                case DashboardDateAggregationType.Month:
                    return DashboardIndicatorVisualizationType.MonthSparkNoByDraw;
                case DashboardDateAggregationType.Week:
                    return DashboardIndicatorVisualizationType.WeekSparkNoByDraw;
                case DashboardDateAggregationType.Day:
                    return DashboardIndicatorVisualizationType.DaySparkNoByDraw;
            }

            return DashboardIndicatorVisualizationType.MonthSparkNoByDraw;
        }

        private DashboardDataType GetCurrentFieldType()
        {
            SparklineVisualizationDataSpec spec = (SparklineVisualizationDataSpec)_vizSpec;
            // When the spec has no Date field, the type is treated as DateTime, so the popup
            // offers all five aggregations.
            return (spec.Date != null) ? spec.Date.Type : DashboardDataType.DateTime;
        }

        private void ShowDateAggregationList(RPEditorSettingsBaseCell cell)
        {
            CPList lst = new CPList();

            // All items share one handler that receives the serialized aggregation string stored
            // as the item value.
            CancellableObjectBlock action = o =>
            {
                DateAggregationSelected((string)o);
                return true;
            };

            var currentAggregation = GetCurrentDateAggregation();

            var fieldType = GetCurrentFieldType();
            // The choices depend on the field type. DateTime and Date offer all five. Time
            // offers Day, Month and Week. Any other type gives an empty popup.
            if (fieldType == DashboardDataType.DateTime || fieldType == DashboardDataType.Date || fieldType == DashboardDataType.Time)
            {
                lst.Add(CreateDateAggregationListItem(DashboardDateAggregationType.Day, action, currentAggregation, cell.CurrentHeight));
                lst.Add(CreateDateAggregationListItem(DashboardDateAggregationType.Month, action, currentAggregation, cell.CurrentHeight));
                lst.Add(CreateDateAggregationListItem(DashboardDateAggregationType.Week, action, currentAggregation, cell.CurrentHeight));
            }

            if (fieldType == DashboardDataType.Date || fieldType == DashboardDataType.DateTime)
            {
                lst.Add(CreateDateAggregationListItem(DashboardDateAggregationType.Year, action, currentAggregation, cell.CurrentHeight));
                lst.Add(CreateDateAggregationListItem(DashboardDateAggregationType.Quarter, action, currentAggregation, cell.CurrentHeight));
            }

            cell.ShowCellPopup(lst);
        }

        private CPPopupListItem CreateDateAggregationListItem(DashboardDateAggregationType type, CancellableObjectBlock action, DashboardDateAggregationType current, double cellHeight)
        {
            // The label uses the serialized name plus "s" as the localization key, while the item
            // value is the bare serialized name that DateAggregationSelected reads back.
            return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteDateAggregationType(type) + "s"), current == type, DashboardEnumSerialization.WriteDateAggregationType(type), cellHeight, action);
        }

        private void DateAggregationSelected(string type)
        {
            // The aggregation is stored as an indicator type on the data spec rather than on the
            // settings, which is why this handler calls NotifyVizSpecUpdated.
            DashboardDateAggregationType newValue = DashboardEnumDeserialization.ReadDateAggregationType(type);

            ((SparklineVisualizationDataSpec)_vizSpec).IndicatorType = GetIndicatorType(newValue);
            NotifyVizSpecUpdated();
        }

        private void SetupShowLastValuesColumns(RPEditorSettingsInfo info)
        {
            info.DisplayBool = SparklineSettings.ShowLastTwoValues;
        }

        private void ShowLastValuesColumnsChanged(RPEditorSettingsInfo info)
        {
            SparklineSettings.ShowLastTwoValues = info.DisplayBool;
            NotifySettingsUpdated(true);
        }

        private void SetupShowLastWithAggregation(RPEditorSettingsInfo info)
        {
            // The label next to the number uses the same plural key as the popup items, so the
            // display reads as the count followed by the localized unit.
            info.DisplayNumeric = ((SparklineVisualizationDataSpec)_vizSpec).NumberOfPeriods;

            info.DisplayString = NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteDateAggregationType(GetCurrentDateAggregation()) + "s");
        }

        private void SetupShowLast(RPEditorSettingsInfo info)
        {
            info.DisplayNumeric = ((SparklineVisualizationDataSpec)_vizSpec).NumberOfPeriods;
        }

        private void ShowLastChanged(RPEditorSettingsInfo info)
        {
            // Cleans up the entered count. A null or non-positive entry becomes 12, and any other
            // entry is clamped to 2 to 99. For example, 0 becomes 12, 1 becomes 2, 150 becomes 99
            // and 5 stays 5.
            double val = NativeDataLayerUtility.IsNullDouble(info.DisplayNumeric) ? 12 : NativeDataLayerUtility.UnwrapDouble(info.DisplayNumeric);

            if (val <= 0)
            {
                val = 12;
            }
            else
            {
                val = Math.Max(2, Math.Min(val, 99));
            }

            int newValue = NativeDataLayerUtility.ToInt(val, 12);

            // The spec is written and NotifyVizSpecUpdated called only when the cleaned value
            // differs from the current count, so re-entering the same number sends no
            // notification.
            if (newValue != ((SparklineVisualizationDataSpec)_vizSpec).NumberOfPeriods)
            {
                ((SparklineVisualizationDataSpec)_vizSpec).NumberOfPeriods = newValue;
                NotifyVizSpecUpdated();
            }
        }

        private void SetupShowDifference(RPEditorSettingsInfo info)
        {
            info.DisplayBool = SparklineSettings.ShowDifference;
        }

        private void ShowDifferenceChanged(RPEditorSettingsInfo info)
        {
            SparklineSettings.ShowDifference = info.DisplayBool;
            NotifySettingsUpdated(true);
        }

        private void SetupColor(RPEditorSettingsInfo info)
        {
            // The icon color comes from the widget's theme. PositiveIsRed selects CFLowColor, and
            // otherwise CFHiColor is used.
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);

            bool isPositiveRed = SparklineSettings.PositiveIsRed;

            info.SelectionIcon = UIPathIcons.Icons().GetFilledCircleIcon();
            info.SelectionIconColor = isPositiveRed ? theme.CFLowColor : theme.CFHiColor;
            info.SelectionIconOutlineOnly = false;
        }

        private void ShowColorList(RPEditorSettingsBaseCell cell)
        {
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);

            CPList lst = new CPList();

            bool isPositiveRed = SparklineSettings.PositiveIsRed;

            PathIcon filled = UIPathIcons.Icons().GetFilledCircleIcon();

            // Green, shown in CFHiColor, is listed first, and red, shown in CFLowColor, second.
            // Each is marked when it matches PositiveIsRed.
            lst.Add(CreateItemForColor(false, filled, theme.CFHiColor, cell.CurrentHeight, isPositiveRed));
            lst.Add(CreateItemForColor(true, filled, theme.CFLowColor, cell.CurrentHeight, isPositiveRed));

            cell.ShowCellPopup(lst);
        }

        private CPPopupListItem CreateItemForColor(bool red, PathIcon icon, int color, double height, bool currentIsRed)
        {
            var redValue = red ? EMLocalizationKeys.Red : EMLocalizationKeys.Green;

            // The item value is the localization key itself, so the handler sets PositiveIsRed by
            // comparing it with EMLocalizationKeys.Red.
            return new CPPopupListItem(ContextId, icon, color, NativeEMLocalizeUtil.Localize(redValue), currentIsRed == red, redValue, height, o =>
            {
                string val = (string)o;
                ColorSelected(val == EMLocalizationKeys.Red);
                return true;
            });
        }

        private void ColorSelected(bool red)
        {
            SparklineSettings.PositiveIsRed = red;
            NotifySettingsUpdated(true);
        }
    }
}
