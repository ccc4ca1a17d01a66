/*
 * Extends the generic chart settings list with two rows for each scatter axis: a scale row (linear
 * or logarithmic) and a min/max bounds row. The X axis reads and writes the Right-axis settings,
 * and the Y axis reads and writes the Left-axis settings. Scale choices are identified by their
 * localized text: the picked string is compared with the localized "Logarithmic" text to set the
 * flag. A bounds edit goes through ValidateMinAndMax and is ignored when nothing changed.
 * Otherwise it is written to settings, followed by a settings-updated notification.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;


namespace Infragistics
{
    public class RPEditorScatterChartSettingsProvider : RPEditorChartSettingsProvider
    {
        public RPEditorScatterChartSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings)
        {
        }

        public override CPList ResolveSettingsList()
        {
            // The base chart rows come first; the X-axis rows and then the Y-axis rows are
            // appended after them.
            CPList list = base.ResolveSettingsList();

            DashboardChartType chartType = Settings.ChartType;

            AddAxisConfigSettings(true, list);
            AddAxisConfigSettings(false, list);

            return list;
        }

        private void AddAxisConfigSettings(bool isXAxis, CPList list)
        {
            // The localized axis name is the group for both rows of that axis, which keeps the
            // scale and bounds rows of one axis together.
            string axis = isXAxis ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XAxis) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.YAxis);
            string axisSettingTitle = EMLocalizationKeys.Axis;
            string axisBoundsTitle = EMLocalizationKeys.AxisBounds;

            // The first callback opens the linear/logarithmic popup; the second refreshes the row
            // text from the current logarithmic flag of this axis.
            list.Add(RPEditorSettingsInfo.CreateProperty(axisSettingTitle, axis, RPEditorSettingsDisplayValueType.String, obj =>
            {
                ShowAxisList((RPEditorSettingsBaseCell)obj, isXAxis);
            }, newValue =>
            {
                SetupLogarithmic((RPEditorSettingsInfo)newValue, isXAxis);
            }));
            
            
            string autoText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Auto);
            string axisBoundsMinTooltip = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AxisBoundsTooltip);
            string axisBoundsMaxTooltip = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AxisBoundsMaxTooltip);

            // One list holding a single trigger whose Value is the Auto text is passed for both
            // the min and the max field.
            CPList autoList = new CPList();
            autoList.Add(new InteractionTrigger { Value = autoText });

            list.Add(RPEditorSettingsInfo.CreateMinMaxProperty(axisBoundsTitle, axis, RPEditorSettingsDisplayValueType.MinMax,
                                                               autoText, axisBoundsMinTooltip, autoList,
                                                               autoText, axisBoundsMaxTooltip, autoList, 
                                                               obj =>
                                                               {
                                                                   AxisBoundsChanged((RPEditorSettingsInfo)obj, isXAxis);
                                                               }, newValue =>
                                                               {
                                                                   SetupAxisBounds((RPEditorSettingsInfo) newValue, isXAxis);
                                                               }));
        }
        
        private void SetupLogarithmic(RPEditorSettingsInfo info, bool isXAxis)
        {
            // The X axis maps to the Right-axis flag and the Y axis to the Left-axis flag;
            // LogarithmicChanged writes through the same mapping.
            bool isLogarithmic = isXAxis ? Settings.RightAxisLogarithmic : Settings.LeftAxisLogarithmic;
            info.DisplayString = isLogarithmic ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Linear);
        }

        private void ShowAxisList(RPEditorSettingsBaseCell cell, bool isXAxis)
        {
            bool isLogarithmic = isXAxis ? Settings.RightAxisLogarithmic : Settings.LeftAxisLogarithmic;

            CPList list = new CPList();
            // Exactly one of the two items is marked selected, and each is given the cell's
            // current height.
            list.Add(CreateItemForAxisType(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Linear), !isLogarithmic, isXAxis, cell.CurrentHeight));
            list.Add(CreateItemForAxisType(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic), isLogarithmic, isXAxis, cell.CurrentHeight));

            cell.ShowCellPopup(list);
        }

        private CPPopupListItem CreateItemForAxisType(string type, bool isSelected, bool isXAxis, double height)
        {
            // The localized label is both the title and the value, so the selection callback
            // receives display text rather than an enum.
            return new CPPopupListItem(ContextId, null, CPViewModelCategory.None, type, isSelected, type, height, obj =>
            {
                LogarithmicChanged((string)obj, isXAxis);
                return true;
            });
        }

        private void LogarithmicChanged(string type, bool isXAxis)
        {
            if (isXAxis)
            {
                // Any string other than the exact localized "Logarithmic" text, including
                // "Linear", sets the axis to non-logarithmic.
                Settings.RightAxisLogarithmic = type.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic));
            }
            else
            {
                Settings.LeftAxisLogarithmic = type.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Logarithmic));
            }
            NotifySettingsUpdated(true);
        }
        
        private void SetupAxisBounds(RPEditorSettingsInfo info, bool isXAxis)
        {
            if (isXAxis)
            {
                // The stored bounds are copied into the row info so the min/max fields show the
                // current values.
                info.MinValue = Settings.RightAxisMinValue;
                info.MaxValue = Settings.RightAxisMaxValue;
            }
            else
            {
                info.MinValue = Settings.LeftAxisMinValue;
                info.MaxValue = Settings.LeftAxisMaxValue;
            }
        }
        
        private void AxisBoundsChanged(RPEditorSettingsInfo info, bool isXAxis)
        {
            // If ValidateMinAndMax rejects the pair, the method returns without touching settings
            // or sending a notification.
            if (!ValidateMinAndMax(info.MinValue, info.MaxValue))
            {
                return;
            }

            if (isXAxis)
            {
                // When both bounds equal the stored ones according to AreValuesEqual, nothing is
                // written and no update is sent.
                if (RPEditorSettingsInfo.AreValuesEqual(Settings.RightAxisMinValue, info.MinValue) &&
                    RPEditorSettingsInfo.AreValuesEqual(Settings.RightAxisMaxValue, info.MaxValue))
                {
                    return;
                }
                Settings.RightAxisMinValue = info.MinValue;
                Settings.RightAxisMaxValue = info.MaxValue;
            }
            else
            {
                if (RPEditorSettingsInfo.AreValuesEqual(Settings.LeftAxisMinValue, info.MinValue) &&
                    RPEditorSettingsInfo.AreValuesEqual(Settings.LeftAxisMaxValue, info.MaxValue))
                {
                    return;
                }
                Settings.LeftAxisMinValue = info.MinValue;
                Settings.LeftAxisMaxValue = info.MaxValue;
            }
            NotifySettingsUpdated(true);
        }
    }
}
