/*
 * Adds one editor row that shows and edits the goal period of an indicator-target visualization.
 * When the row is refreshed, it shows the localized name of the data spec's current date filter
 * type. When the row is tapped, it opens a popup listing nine fixed periods, and the item equal to
 * the current value is marked as selected. Picking an item turns its serialized string back into
 * the enum, stores it on the data spec and raises a spec-updated notification. Every access casts
 * the data spec to IndicatorTargetVisualizationDataSpec, so the provider must be built with a spec
 * of that type.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;


namespace Infragistics
{
    public class RPEditorIndicatorTargetSettingsProvider : RPEditorBaseIndicatorSettingsProvider
    {
        public RPEditorIndicatorTargetSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings)
        {
        }

        /// <summary>
        /// The first callback receives the tapped cell and opens the period popup; the second
        /// receives the row info and refreshes its display text from the spec.
        /// </summary>
        protected override void AddTypeSetting(CPList list, string group)
        {
            list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.IndicatorVisualizationGoalPeriod, group, RPEditorSettingsDisplayValueType.String, obj =>
                    {
                         ShowDateFilterTypeList((RPEditorSettingsBaseCell)obj);
                    }, obj =>
                    {
                         SetupDateFilterType((RPEditorSettingsInfo)obj);
                    }));
        }
        private void SetupDateFilterType(RPEditorSettingsInfo info)
        {
            // The serialized enum string doubles as the localization key, so the text shown here
            // matches the title of the matching popup item.
            string dateFilterType = DashboardEnumSerialization.WriteIndicatorTargetDateFilterType(((IndicatorTargetVisualizationDataSpec)_vizSpec).DateFilterType);
            info.DisplayString = NativeEMLocalizeUtil.Localize(dateFilterType);
        }

        private void ShowDateFilterTypeList(RPEditorSettingsBaseCell cell)
        {
            CPList list = new CPList();

            // The current value is read once, so every item is compared against the same value
            // when its selected flag is set.
            DashboardIndicatorTargetDateFilterType indicatorTargetDateFilterType = ((IndicatorTargetVisualizationDataSpec)_vizSpec).DateFilterType;
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past1Week, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past2Weeks, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past1Month, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past3Months, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past6Months, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past1Year, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past2Years, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past3Years, indicatorTargetDateFilterType));
            list.Add(CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType.Past5Years, indicatorTargetDateFilterType));

            cell.ShowCellPopup(list);
        }
        
        private CPPopupListItem CreateItemForDateFilterType(DashboardIndicatorTargetDateFilterType type, DashboardIndicatorTargetDateFilterType currentType)
        {
            string enumValue = DashboardEnumSerialization.WriteIndicatorTargetDateFilterType(type);
            // The serialized string is both the localization source for the title and the item's
            // value; the callback casts its argument back to string and treats it as a serialized
            // filter type.
            return new CPPopupListItem(ContextId, null, CPViewModelCategory.None, NativeEMLocalizeUtil.Localize(enumValue), null, currentType == type, enumValue, obj =>
            {
                IndicatorDateFilterTypeSelected((string)obj);
                return true;
            });
        }

        private void IndicatorDateFilterTypeSelected(string type)
        {
            // This is the reverse of WriteIndicatorTargetDateFilterType, so the value round-trips
            // to the enum it was built from.
            DashboardIndicatorTargetDateFilterType indicatorTargetDateFilterType = DashboardEnumDeserialization.ReadIndicatorTargetDateFilterType(type);
            ((IndicatorTargetVisualizationDataSpec)_vizSpec).DateFilterType = indicatorTargetDateFilterType;
            // The notification comes after the new value is assigned, so listeners read the
            // updated date filter type.
            NotifyVizSpecUpdated();
        }
    }
}
