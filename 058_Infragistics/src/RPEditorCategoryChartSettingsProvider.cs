/*
 * Builds the editor's setting rows for category-style charts on top of the rows the base provider
 * returns, and reads and writes each row against `Settings`. Each row comes from
 * `RPEditorSettingsInfo.CreateProperty` with two lambdas: a setup lambda that copies the current
 * `Settings` value into the row, and a change lambda that either opens a popup list or writes the
 * row's value back and calls `NotifySettingsUpdated`. Popup items carry a value string (a
 * serialized enum, a localized label or a localization key) that their callback turns back into a
 * `Settings` change. Percentage distribution is tied to the axis rows: turning it on resets the
 * left axis, and the axis setup methods disable their rows while it is on. The zoom slider row is
 * kept in a field so that zoom changes made on the chart itself can be pushed back into the
 * slider.
 */
using System;
using Reveal.Sdk.Chart;
using System.Linq;
using Infragistics.CloudPopup;
using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.DataVisualization;
using Reveal.Sdk.Utilities;
using Infragistics.ReportPlus.DataLayer.DataVisualization.DataChart;
using TorraRix.WPF;

namespace Infragistics
{
    public class RPEditorCategoryChartSettingsProvider : RPEditorChartSettingsProvider
    {
        /// <summary>
        /// Real gap values run from 0 to 1 and overlap values from -1 to 1. The Gap and Overlap
        /// setup and change methods map both ranges linearly onto the 0–100 slider range below.
        /// </summary>
        private const double GAP_MAX = 1.0;
        private const double GAP_MIN = 0.0;
        private const double OVERLAP_MAX = 1.0;
        private const double OVERLAP_MIN = -1.0;
        private const double SLIDER_MAX = 100.0;
        private const double SLIDER_MIN = 0;

        /// <summary>
        /// Zoom slider row created by the most recent `AddDataChartSettings` call. It stays null if
        /// data charts are disabled or the chart is a Funnel, and `SettingsUpdatedByVisualization`
        /// skips its slider sync in that case.
        /// </summary>
        private RPEditorSettingsInfo _zoomLevelSliderSetting;

        public RPEditorCategoryChartSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings) { }

        /// <summary>
        /// Composite charts return early with two axis groups (Chart 1 and Chart 2), a chart-on-top
        /// picker and the data chart rows. Other non-financial types get the totals toggle
        /// (category charts only), a spacer, then either percentage distribution (stacked types) or
        /// trendline, then the data chart rows. Every non-Funnel type ends with one left-axis
        /// group.
        /// </summary>
        public override CPList ResolveSettingsList()
        {
            var list = base.ResolveSettingsList();

            var chartType = Settings.ChartType;
            var styleGroup = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style);
            // The composite branch never reaches the percentage reset below, so a composite chart
            // keeps whatever `IsPercentageDistributed` value it already had.
            if (chartType == DashboardChartType.Composite)
            {
                AddAxisConfigSettings(true, 2, list);
                AddAxisConfigSettings(false, 2, list);
                list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ChartOnTop, EMLocalizationKeys.Order, RPEditorSettingsDisplayValueType.String, c => ShowChartOnTopList((RPEditorSettingsBaseCell)c), i => SetupChartOnTop((RPEditorSettingsInfo)i)));
                AddDataChartSettings(chartType, list, styleGroup);
                return list;
            }

            if (!VisualizationHelper.IsFinancialChart(chartType))
            {
                if (VisualizationHelper.IsCategoryChart(chartType))
                {
                    // Show Totals
                    var info = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ShowTotalsOnTooltip, styleGroup, RPEditorSettingsDisplayValueType.Bool, i => ShowTotalsOnTooltipValueChanged((RPEditorSettingsInfo)i), i => SetupShowTotalsOnTooltip((RPEditorSettingsInfo)i));
                    info.DisplaySubNameLocalizationKey = EMLocalizationKeys.ShowTotalsOnTooltipSubtitle;
                    list.Add(info);
                }

                list.Add(RPEditorSettingsInfo.CreateProperty(null, styleGroup, RPEditorSettingsDisplayValueType.Spacer, null, null));

                // Only StackedArea, StackedBar and StackedColumn offer percentage distribution;
                // every other type gets the trendline picker in its place.
                if (new [] {
                    DashboardChartType.StackedArea,
                    DashboardChartType.StackedBar, 
                    DashboardChartType.StackedColumn
                }.Contains(chartType))
                {
                    list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.PercentageDistribution, styleGroup, RPEditorSettingsDisplayValueType.Bool, i => PercentDistributionValueChanged((RPEditorSettingsInfo)i), i => SetupPercentDistribution((RPEditorSettingsInfo)i)));
                }
                else
                {
                    // Clearing the flag while the list is built matters because the axis rows read
                    // it in their setup methods. Without this, a chart switched away from a
                    // stacked type would keep its axis type and bounds rows disabled.
                    Settings.IsPercentageDistributed = false;

                    list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ChartTrendline, styleGroup, RPEditorSettingsDisplayValueType.String, c => ShowTrendLineList((RPEditorSettingsBaseCell)c), i => SetupTrendLine((RPEditorSettingsInfo)i)));
                }

                AddDataChartSettings(chartType, list, styleGroup);
            }

            // Funnel charts get no axis rows at all. Financial charts skip everything above and
            // get only this axis group, without a leading spacer.
            if (Settings.ChartType != DashboardChartType.Funnel)
            {
                if (!VisualizationHelper.IsFinancialChart(chartType))
                {
                    list.Add(RPEditorSettingsInfo.CreateProperty(null, styleGroup, RPEditorSettingsDisplayValueType.Spacer, null, null));
                }
                AddAxisConfigSettings(true, 1, list);
            }
            return list;
        }

        /// <summary>
        /// With one axis, rows go under an empty group name and use the generic Axis and Axis
        /// Bounds labels. With two axes, each call first adds a visualization picker and a spacer
        /// under "Chart 1" or "Chart 2", then switches to the left or right Y-axis labels. The
        /// right side also gets the Use Right Axis toggle.
        /// </summary>
        void AddAxisConfigSettings(bool isLeft, int numberOfAxes, CPList list)
        {
            var chartString = numberOfAxes == 1 ? "" : (isLeft ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Chart1) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Chart2));

            var axisMsgId = EMLocalizationKeys.Axis;
            var boundsMsgId = EMLocalizationKeys.AxisBounds;
            if(numberOfAxes == 2)
            {
                list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.Visualization, chartString, RPEditorSettingsDisplayValueType.String, c => ShowVisualizationList((RPEditorSettingsBaseCell)c, isLeft), i => SetupVisualization((RPEditorSettingsInfo)i, isLeft)));
                list.Add(RPEditorSettingsInfo.CreateProperty(null, chartString, RPEditorSettingsDisplayValueType.Spacer, null, null));

                if (!isLeft) {
                    // The toggle is added even in single-axis mode, so the user can turn the right
                    // axis back on. Only the right axis type and bounds rows below are withheld.
                    list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.UseRightAxis, chartString, RPEditorSettingsDisplayValueType.Bool, i => UseRightAxisValueChanged((RPEditorSettingsInfo)i), i => SetupUseRightAxis((RPEditorSettingsInfo)i)));
                    axisMsgId = EMLocalizationKeys.YAxisRight;
                    boundsMsgId = EMLocalizationKeys.YAxisRightBounds;
                } else {
                    axisMsgId = EMLocalizationKeys.YAxisLeft;
                    boundsMsgId = EMLocalizationKeys.YAxisLeftBounds;
                }
            }
            
            // don't show right axis options if using single axis mode
            if (isLeft || !Settings.SingleAxisMode)
            {
                list.Add(RPEditorSettingsInfo.CreateProperty(axisMsgId, chartString, RPEditorSettingsDisplayValueType.String, c => ShowAxisList((RPEditorSettingsBaseCell)c, isLeft), i => SetupLogarithmic((RPEditorSettingsInfo)i, isLeft)));
                string autoStr = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Auto);
                string minTooltip = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AxisBoundsTooltip);
                string maxTooltip = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AxisBoundsMaxTooltip);
                // The same one-item list, holding an interaction trigger with the localized "Auto"
                // text, is passed for both the min field and the max field below.
                var tooltips = new CPList()
                {
                    new InteractionTrigger { Value = autoStr}
                };
                // The bounds row starts disabled when percentage distribution is on (see
                // `SetupAxisBounds`). Its edits go through `AxisBoundsChanged`, which validates
                // the pair before saving.
                list.Add(RPEditorSettingsInfo.CreateMinMaxProperty(boundsMsgId, chartString, RPEditorSettingsDisplayValueType.MinMax, autoStr, minTooltip, tooltips, autoStr, maxTooltip, tooltips, c => AxisBoundsChanged((RPEditorSettingsInfo)c, isLeft), i => SetupAxisBounds((RPEditorSettingsInfo)i, isLeft)));
            }
        }

        /// <summary>
        /// Adds rows only when data charts are enabled for this context, then filters by chart
        /// type. Composite gets label rotation and zoom but not sync range. Bar gets sync range and
        /// zoom but not label rotation. Funnel gets nothing. Gap and Overlap are added only for
        /// Column or Bar, and only when embedded.
        /// </summary>
        void AddDataChartSettings(DashboardChartType chartType, CPList list, string group)
        {
            if (RVUtility.Utility(ContextId).DataChartsEnabled())
            {
                switch (chartType)
                {
                    case DashboardChartType.Composite:
                    case DashboardChartType.Funnel:
                        break;
                    default:
                        list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SyncAxisVisibleRange, group, RPEditorSettingsDisplayValueType.Bool, i => SyncAxisVisibleRangeChanged((RPEditorSettingsInfo)i), i => SetupSyncAxisVisibleRange((RPEditorSettingsInfo)i)));
                        break;
                }
                switch (chartType)
                {
                    case DashboardChartType.Bar:
                    case DashboardChartType.Funnel:
                        break;
                    default:
                        list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.AutomaticLabelRotation, group, RPEditorSettingsDisplayValueType.Bool, i => SyncAutomaticLabelRotationChanged((RPEditorSettingsInfo)i), i => SetupAutomaticLabelRotationRange((RPEditorSettingsInfo)i)));
                        break;
                }

                if (chartType == DashboardChartType.Column || chartType == DashboardChartType.Bar) { 
                    if (SdkUtility.IsEmbedded())
                    { 
                        // Gap and Overlap pass an already localized title, while the other rows
                        // here pass localization keys.
                        list.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Gap), group, RPEditorSettingsDisplayValueType.IntSlider, c => CategoryAxisGapChanged((RPEditorSettingsSliderCell)c), i => SetupCategoryAxisGap((RPEditorSettingsInfo)i)));
                        list.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Overlap), group, RPEditorSettingsDisplayValueType.IntSlider, c => CategoryAxisOverlapChanged((RPEditorSettingsSliderCell)c), i => SetupCategoryAxisOverlap((RPEditorSettingsInfo)i)));
                    }
                }
                if (chartType != DashboardChartType.Funnel) {
                    // Each call replaces the stored row, so after the list is rebuilt only the
                    // newest zoom slider is updated by `SettingsUpdatedByVisualization`.
                    _zoomLevelSliderSetting = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ToolTipZoomLevel), group, RPEditorSettingsDisplayValueType.IntSlider, c => ZoomLevelSliderChanged((RPEditorSettingsSliderCell)c), i => SetupZoomLevelSlider((RPEditorSettingsInfo)i));
                    list.Add(_zoomLevelSliderSetting);
                }
            }
        }

        #region Automatic Label Rotation
        void SetupAutomaticLabelRotationRange(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.AutomaticLabelRotation;
        }

        void SyncAutomaticLabelRotationChanged(RPEditorSettingsInfo info)
        {
            Settings.AutomaticLabelRotation = info.DisplayBool;
            // Passes true, unlike the tooltip-totals and zoom handlers, which pass false.
            NotifySettingsUpdated(true);
        }
        #endregion

        #region Sync axis visible range
        void SetupSyncAxisVisibleRange(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.SyncAxisVisibleRange;
        }

        void SyncAxisVisibleRangeChanged(RPEditorSettingsInfo info)
        {
            Settings.SyncAxisVisibleRange = info.DisplayBool;
            NotifySettingsUpdated(true);
        }
        #endregion

        #region Trend lines
        void SetupTrendLine(RPEditorSettingsInfo info)
        {
            info.DisplayString = VisualizationHelper.ResolveTrendlineTypeFriendlyName(Settings.TrendlineType);
        }

        /// <summary>
        /// Lists all thirteen trendline types in a fixed order, marking the one that matches
        /// `Settings.TrendlineType` as selected. Popup order follows the order of these calls.
        /// </summary>
        void ShowTrendLineList(RPEditorSettingsBaseCell cell)
        {
            var list = new CPList();
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.None, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.Average, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.Cumulative, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.ExponentialMovingAverage, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.ExponentialSmoothing, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.Linear, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.LinearBestFit, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.Logarithmic, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.Polynomial, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.Power, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.Exponential, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.MovingAverage, cell.CurrentHeight));
            list.Add(CreateItemForTrendLineType(DashboardTrendlineType.SimpleExponentialAverage, cell.CurrentHeight));
            cell.ShowCellPopup(list);
        }

        CPPopupListItem CreateItemForTrendLineType(DashboardTrendlineType type, double height)
        {
            // The serialized enum text is the item's value. It comes back as the callback
            // argument, and `TrendLineSelected` reads it with the matching deserializer, so the
            // writer and reader must agree.
            var value = DashboardEnumSerialization.WriteTrendlineType(type);
            return new CPPopupListItem(ContextId, null, 0, VisualizationHelper.ResolveTrendlineTypeFriendlyName(type), Settings.TrendlineType == type, value, height, (o) =>
            {
                TrendLineSelected((string)o);
                return true;
            });
        }

        void TrendLineSelected(string val)
        {
            Settings.TrendlineType = DashboardEnumDeserialization.ReadTrendlineType(val);
            NotifySettingsUpdated(true);
        }
        #endregion

        #region Percent Distribution
        void SetupPercentDistribution(RPEditorSettingsInfo info)
        {
            // A null wrapped bool counts as false; otherwise the wrapped value is shown.
            // `SetupLogarithmic` and `SetupAxisBounds` read the flag the same way.
            info.DisplayBool = info.DisplayBool = NativeDataLayerUtility.IsNullBool(Settings.IsPercentageDistributed) ? false : NativeDataLayerUtility.UnwrapBool(Settings.IsPercentageDistributed);
        }

        void PercentDistributionValueChanged(RPEditorSettingsInfo info)
        {
            Settings.IsPercentageDistributed = info.DisplayBool;

            // Turning distribution on forces the left axis to linear and clears both left bounds
            // to null (auto). The axis rows are disabled while it is on, so the user could not
            // undo these settings there. Turning it off does not restore the earlier values, and
            // the right axis is left alone.
            if (info.DisplayBool)
            {
                Settings.LeftAxisLogarithmic = false;
                Settings.LeftAxisMinValue = null;
                Settings.LeftAxisMaxValue = null;
            }

            NotifySettingsUpdated(true);
        }
        #endregion

        #region Show Totals
        void SetupShowTotalsOnTooltip(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.ShowTotalsInTooltip;
        }

        void ShowTotalsOnTooltipValueChanged(RPEditorSettingsInfo info)
        {
            Settings.ShowTotalsInTooltip = info.DisplayBool;
            // Passes false, as the zoom slider does, where most handlers here pass true.
            NotifySettingsUpdated(false);
        }
        #endregion

        #region Linear / Logarithmic
        /// <summary>
        /// Shows Linear or Logarithmic for the chosen side. Percentage distribution disables this
        /// row on both the left and right sides.
        /// </summary>
        void SetupLogarithmic(RPEditorSettingsInfo info, bool isLeft)
        {
            bool spdEnabled = NativeDataLayerUtility.IsNullBool(Settings.IsPercentageDistributed) ? false : NativeDataLayerUtility.UnwrapBool(Settings.IsPercentageDistributed);

            bool isLogarithmic = isLeft ? Settings.LeftAxisLogarithmic : Settings.RightAxisLogarithmic;
            info.DisplayString = isLogarithmic ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Linear);
            info.IsDisabled = spdEnabled;
        }

        void ShowAxisList(RPEditorSettingsBaseCell cell, bool isLeft)
        {
            var isLogarithmic = isLeft ? Settings.LeftAxisLogarithmic : Settings.RightAxisLogarithmic;

            var list = new CPList();
            // Exactly one of the two items is selected, because they take opposite values of the
            // same flag.
            list.Add(CreateItemForAxisType(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Linear), !isLogarithmic, isLeft, cell.CurrentHeight));
            list.Add(CreateItemForAxisType(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic), isLogarithmic, isLeft, cell.CurrentHeight));
            cell.ShowCellPopup(list);
        }

        CPPopupListItem CreateItemForAxisType(string type, bool isSelected, bool isLeft, double height)
        {
            // For this list, the localized label doubles as the item's value. `LogarithmicChanged`
            // compares it against a fresh lookup of the Logarithmic text, so the value and the
            // comparison rely on the same localization result.
            return new CPPopupListItem(ContextId, null, 0, type, isSelected, type, height, (o) =>
            {
                LogarithmicChanged((string)o, isLeft);
                return true;
            });
        }

        /// <summary>
        /// Any value other than the localized Logarithmic text sets the chosen axis to linear. For
        /// example, picking the Linear item stores false.
        /// </summary>
        void LogarithmicChanged(string type, bool isLeft)
        {
            if (isLeft)
            {
                Settings.LeftAxisLogarithmic = type.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic));   
            } else
            {
                Settings.RightAxisLogarithmic = type.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic));
            }            
            NotifySettingsUpdated(true);
        }
        #endregion Linear / Logarithmic

        #region Axis Bounds
        /// <summary>
        /// Loads the chosen side's stored bounds into the row; null bounds are left as they are.
        /// The row is disabled under percentage distribution, which has already cleared the left
        /// bounds.
        /// </summary>
        void SetupAxisBounds(RPEditorSettingsInfo info, bool isLeft)
        {
            bool spdEnabled = NativeDataLayerUtility.IsNullBool(Settings.IsPercentageDistributed) ? false : NativeDataLayerUtility.UnwrapBool(Settings.IsPercentageDistributed);
            info.IsDisabled = spdEnabled;

            if(isLeft)
            {
                info.MinValue = Settings.LeftAxisMinValue;
                info.MaxValue = Settings.LeftAxisMaxValue;
            } else
            {
                info.MinValue = Settings.RightAxisMinValue;
                info.MaxValue = Settings.RightAxisMaxValue;
            }
        }

        void AxisBoundsChanged(RPEditorSettingsInfo info, bool isLeft)
        {
            // An invalid pair is dropped without touching `Settings` or raising a notification.
            // The accepted min/max pair is decided by the base class's `ValidateMinAndMax`.
            if (!ValidateMinAndMax(info.MinValue, info.MaxValue))
            {
                return;
            }

            if (isLeft)
            {
                // Returns early when both bounds match the stored ones, so re-confirming the same
                // values raises no update. Min and max are always saved together.
                if (RPEditorSettingsInfo.AreValuesEqual(Settings.LeftAxisMinValue, info.MinValue) && RPEditorSettingsInfo.AreValuesEqual(Settings.LeftAxisMaxValue, info.MaxValue))
                {
                    return;
                }
                Settings.LeftAxisMinValue = info.MinValue;
                Settings.LeftAxisMaxValue = info.MaxValue;
            } else
            {
                if (RPEditorSettingsInfo.AreValuesEqual(Settings.RightAxisMinValue, info.MinValue) && RPEditorSettingsInfo.AreValuesEqual(Settings.RightAxisMaxValue, info.MaxValue))
                {
                    return;
                }
                Settings.RightAxisMinValue = info.MinValue;
                Settings.RightAxisMaxValue = info.MaxValue;
            }

            NotifySettingsUpdated(true);
        }

        #endregion

        #region Use Right Axis
        /// <summary>
        /// The toggle shows the inverse of `SingleAxisMode`: a checked box means two axes.
        /// Unchecking it sets `SingleAxisMode`, which hides the right axis rows the next time
        /// `AddAxisConfigSettings` runs.
        /// </summary>
        void SetupUseRightAxis(RPEditorSettingsInfo info)
        {
            info.DisplayBool = !Settings.SingleAxisMode;
        }
        void UseRightAxisValueChanged(RPEditorSettingsInfo info)
        {
            Settings.SingleAxisMode = !info.DisplayBool;
            
            NotifySettingsUpdated(true);
        }
        #endregion

        #region Visualization
        /// <summary>
        /// The row shows only an icon, taken from `CompositeChartType1` for the first chart or
        /// `CompositeChartType2` for the second.
        /// </summary>
        void SetupVisualization(RPEditorSettingsInfo info, bool isFirstChart)
        {
            info.SelectionIconOutlineOnly = false;
            info.SelectionIcon = VisualizationHelper.ResolveVisualizationIcon(ContextId, VisualizationHelper.ConvertTolVisualizationType(isFirstChart ? Settings.CompositeChartType1 : Settings.CompositeChartType2));
        }

        void ShowVisualizationList(RPEditorSettingsBaseCell cell, bool isFirstChart)
        {
            var list = new CPList();
            list.Add(CreateItemForVisualization(DashboardChartType.Column, cell.CurrentHeight, isFirstChart));

            // StackedColumn is offered to one slot only when the other slot is not already
            // StackedColumn, so this picker never lets both be stacked. For example, if Chart 2 is
            // StackedColumn, Chart 1's list has six entries instead of seven.
            if ((isFirstChart && Settings.CompositeChartType2 != DashboardChartType.StackedColumn) || (!isFirstChart && Settings.CompositeChartType1 != DashboardChartType.StackedColumn))
            {
                list.Add(CreateItemForVisualization(DashboardChartType.StackedColumn, cell.CurrentHeight, isFirstChart));
            }

            list.Add(CreateItemForVisualization(DashboardChartType.Line, cell.CurrentHeight, isFirstChart));
            list.Add(CreateItemForVisualization(DashboardChartType.Area, cell.CurrentHeight, isFirstChart));
            list.Add(CreateItemForVisualization(DashboardChartType.SplineArea, cell.CurrentHeight, isFirstChart));
            list.Add(CreateItemForVisualization(DashboardChartType.StepLine, cell.CurrentHeight, isFirstChart));
            list.Add(CreateItemForVisualization(DashboardChartType.Spline, cell.CurrentHeight, isFirstChart));
            cell.ShowCellPopup(list);
        }

        CPPopupListItem CreateItemForVisualization(DashboardChartType type, double height, bool isFirstChart)
        {
            // The serialized chart type is the item's value; `VisualizationSelected` reads it back
            // and stores it in the matching composite slot. The icon and title come from the
            // converted visualization type.
            var val = DashboardEnumSerialization.WriteChartType(type);
            bool isSelected = isFirstChart ? Settings.CompositeChartType1 == type : Settings.CompositeChartType2 == type;
            VisualizationType vizType = VisualizationHelper.ConvertTolVisualizationType(type);
            return new CPPopupListItem(ContextId, VisualizationHelper.ResolveVisualizationIcon(ContextId, vizType), 0, VisualizationHelper.ResolveTitle(VisualizationHelper.UniqueIdentifier(vizType)), isSelected, val, height, (o) =>
            {
                VisualizationSelected((string)o, isFirstChart);
                return true;
            });
        }

        void VisualizationSelected(string val, bool isFirstChart)
        {
            if (isFirstChart)
            {
                Settings.CompositeChartType1 = DashboardEnumDeserialization.ReadChartType(val);
            }
            else
            {
                Settings.CompositeChartType2 = DashboardEnumDeserialization.ReadChartType(val);
            }
            
            NotifySettingsUpdated(true);
        }
        #endregion Visualization

        #region Chart on Top (for Composite charts)

        void SetupChartOnTop(RPEditorSettingsInfo info)
        {
            // A swapped pair means Chart 1 is on top; otherwise Chart 2 is shown as on top.
            info.DisplayString = Settings.CompositeChartTypesSwapped ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Chart1) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Chart2);
        }

        void ShowChartOnTopList(RPEditorSettingsBaseCell cell)
        {
            var list = new CPList();
            list.Add(CreateItemForChart(EMLocalizationKeys.Chart1, Settings.CompositeChartTypesSwapped, cell.CurrentHeight));
            list.Add(CreateItemForChart(EMLocalizationKeys.Chart2, !Settings.CompositeChartTypesSwapped, cell.CurrentHeight));
            cell.ShowCellPopup(list);
        }

        CPPopupListItem CreateItemForChart(string type, bool isSelected, double height)
        {

            // The localization key itself is the item's value, with only the title localized.
            // `ChartOnTopChanged` can therefore compare it against a fixed string in any language.
            return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(type), isSelected, type, height, (o) =>
            {
                ChartOnTopChanged((string)o);
                return true;
            });
        }

        void ChartOnTopChanged(string val)
        {
            // Either "Chart1" or "Chart2".
            Settings.CompositeChartTypesSwapped = val == "Chart1";
            // Selecting Chart 2 clears the swap flag.
            NotifySettingsUpdated(true);
        }
        #endregion

        #region Axis Text Alignment
        /// <summary>
        /// Shows the current Y-axis label alignment as an icon.
        /// </summary>
        void SetupTextAlignment(RPEditorSettingsInfo info)
        {
            info.SelectionIcon = GetAlignmentIcon(Settings.YAxisLabelAlignment);
        }

        /// <summary>
        /// The caller passes the current alignment in; this method does not read `Settings` for it.
        /// Left, Center and Right are listed with their icons, and the item whose value equals
        /// `currentSelection` is marked selected.
        /// </summary>
        void ShowTextAlignmentList(RPEditorSettingsBaseCell cell, DashboardTextAlignment currentSelection)
        {
            var list = new CPList();
            list.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.Left, EMIcons.Icons().GetAlignLeftIcon(), currentSelection == DashboardTextAlignment.Left, cell.CurrentHeight));
            list.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.Center, EMIcons.Icons().GetAlignCenterIcon(), currentSelection == DashboardTextAlignment.Center, cell.CurrentHeight));
            list.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.Right, EMIcons.Icons().GetAlignRightIcon(), currentSelection == DashboardTextAlignment.Right, cell.CurrentHeight));
            
            cell.ShowCellPopup(list);
        }

        CPPopupListItem CreateItemForTextAlignmentType(DashboardTextAlignment type, PathIcon icon, bool isSelected, double height)
        {
            var val = DashboardEnumSerialization.WriteTextAlignment(type);

            // The serialized alignment text is both the item's value and the key used for its
            // localized title.
            return new CPPopupListItem(ContextId, icon, 0, NativeEMLocalizeUtil.Localize(val), isSelected, val, height, (o) =>
            {
                TextAlignmentSelected((string)o);
                return true;
            });
        }

        void TextAlignmentSelected(string type)
        {
            DashboardTextAlignment textAlignment = DashboardEnumDeserialization.ReadTextAlignment(type);
            Settings.YAxisLabelAlignment = textAlignment;

            NotifySettingsUpdated(true);
        }

        #endregion Axis Text Alignment

        #region Zoom Level Slider

        /// <summary>
        /// Maps the zoom scale onto the 0–100 slider as (1 − scale) / (1 − ZOOM_MIN_LEVEL) × 100. A
        /// scale of 1 shows 0, and a scale equal to `RVDataChart.ZOOM_MIN_LEVEL` shows 100. Bar and
        /// StackedBar read the vertical scale; every other type reads the horizontal one.
        /// </summary>
        private void SetupZoomLevelSlider(RPEditorSettingsInfo info)
        {
            info.MinValue = SLIDER_MIN;
            info.MaxValue = SLIDER_MAX;
            double percentOfZoomSliderFilled = 0f;
            switch (Settings.ChartType)
            {
                case DashboardChartType.Bar:
                case DashboardChartType.StackedBar:
                    percentOfZoomSliderFilled = (1 - Settings.ZoomScaleVertical) / (((SLIDER_MAX - RVDataChart.ZOOM_MIN_LEVEL * 100) / 100));
                    break;
                default:
                    percentOfZoomSliderFilled = (1 - Settings.ZoomScaleHorizontal) / (((SLIDER_MAX - RVDataChart.ZOOM_MIN_LEVEL * 100) / 100));
                    break;
            }
            info.DisplayNumeric = percentOfZoomSliderFilled * 100.0;
        }

        private void ZoomLevelSliderChanged(RPEditorSettingsSliderCell cell)
        {
            var info = (RPEditorSettingsInfo)cell.Data;
            // Inverse of the setup formula: scale = 1 − slider × (1 − ZOOM_MIN_LEVEL) / 100. A
            // slider at 0 gives scale 1, and a slider at 100 gives `ZOOM_MIN_LEVEL`.
            var ZoomSliderValue = 1 - (NativeDataLayerUtility.UnwrapDouble(info.DisplayNumeric) * (((SLIDER_MAX - RVDataChart.ZOOM_MIN_LEVEL * 100) / 100) * .01));
            switch (Settings.ChartType)
            {
                case DashboardChartType.Bar:
                case DashboardChartType.StackedBar:
                    // The exact double comparison avoids a notification when the slider reports a
                    // value that maps to the stored scale. The notification passes false.
                    if (Settings.ZoomScaleVertical != ZoomSliderValue)
                    {
                        Settings.ZoomScaleVertical = ZoomSliderValue;
                        NotifySettingsUpdated(false);
                    }
                    break;
                default:
                    if (Settings.ZoomScaleHorizontal != ZoomSliderValue)
                    {
                        Settings.ZoomScaleHorizontal = ZoomSliderValue;
                        NotifySettingsUpdated(false);
                    }
                    break;
            }
        }

        #endregion Zoom Level Slider

        void SetupCategoryAxisOverlap(RPEditorSettingsInfo info)
        {
            info.MinValue = SLIDER_MIN;
            info.MaxValue = SLIDER_MAX;
            // slider = (overlap + 1) × 50, truncated to an integer. For example, overlap −1 gives
            // 0, 0 gives 50 and 0.5 gives 75.
            var percentageToUpdateOverlapSlider = (int)((Settings.CategoryAxisOverlap - OVERLAP_MIN) * (SLIDER_MAX / (OVERLAP_MAX - OVERLAP_MIN)));
            info.DisplayNumeric = percentageToUpdateOverlapSlider;
        }

        void CategoryAxisOverlapChanged(RPEditorSettingsSliderCell cell)
        {
            var data = (RPEditorSettingsInfo)cell.Data;
            // overlap = slider / 100 × 2 − 1, so 75 maps back to 0.5. Because setup truncates,
            // 0.333 shows as 66 and is saved back as 0.32 if the slider is moved.
            double overlapSliderValue = (NativeDataLayerUtility.UnwrapDouble(data.DisplayNumeric) / (SLIDER_MAX)) * (OVERLAP_MAX - OVERLAP_MIN) + OVERLAP_MIN;
            Settings.CategoryAxisOverlap = overlapSliderValue;

            NotifySettingsUpdated(true);
        }

        void SetupCategoryAxisGap(RPEditorSettingsInfo info)
        {
            info.MinValue = SLIDER_MIN;
            info.MaxValue = SLIDER_MAX;
            // slider = gap × 100, truncated; for example, 0.25 shows as 25. The change handler
            // divides by 100 to map it back.
            var percentageToUpdateGapSlider = (int)((Settings.CategoryAxisGap - GAP_MIN) * (SLIDER_MAX / (GAP_MAX - GAP_MIN)));
            info.DisplayNumeric = percentageToUpdateGapSlider;
        }

        void CategoryAxisGapChanged(RPEditorSettingsSliderCell cell)
        {
            var data = (RPEditorSettingsInfo)cell.Data;
            double gapSliderValue = (NativeDataLayerUtility.UnwrapDouble(data.DisplayNumeric) / (SLIDER_MAX)) * (GAP_MAX - GAP_MIN) + GAP_MIN;
            Settings.CategoryAxisGap = gapSliderValue;

            NotifySettingsUpdated(true);
        }

        /// <summary>
        /// Copies all four zoom position and scale values from the chart's settings into the
        /// editor's `Settings`. It then rewrites the zoom slider's display value directly, without
        /// re-running its setup lambda, and refreshes the view. Nothing here runs when the incoming
        /// settings are null or no zoom slider row exists.
        /// </summary>
        public override void SettingsUpdatedByVisualization(VisualizationSettings settings)
        {
            base.SettingsUpdatedByVisualization(settings);

            if (settings != null && _zoomLevelSliderSetting != null)
            {
                // The incoming settings are cast to `ChartVisualizationSettings` for each field,
                // so a different settings type would throw here.
                Settings.ZoomPositionHorizontal = ((ChartVisualizationSettings)settings).ZoomPositionHorizontal;
                Settings.ZoomPositionVertical = ((ChartVisualizationSettings)settings).ZoomPositionVertical;
                Settings.ZoomScaleHorizontal = ((ChartVisualizationSettings)settings).ZoomScaleHorizontal;
                Settings.ZoomScaleVertical = ((ChartVisualizationSettings)settings).ZoomScaleVertical;

                // Bar and StackedBar use the vertical scale, as SetupZoomLevelSlider does. Every
                // other type uses the horizontal one.
                var zoomScale = (Settings.ChartType == DashboardChartType.Bar || Settings.ChartType == DashboardChartType.StackedBar) ? Settings.ZoomScaleVertical : Settings.ZoomScaleHorizontal;
                // Same mapping as `SetupZoomLevelSlider`: a scale of 1 gives 0 on the slider, and
                // a scale of `ZOOM_MIN_LEVEL` gives 100.
                var payload = (1 - zoomScale) / (((SLIDER_MAX - RVDataChart.ZOOM_MIN_LEVEL * 100) / 100));
                _zoomLevelSliderSetting.DisplayNumeric = payload * (SLIDER_MAX);
                
                RefreshView();
            }
        }
    }
}
