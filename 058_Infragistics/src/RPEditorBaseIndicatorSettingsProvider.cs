/*
 * Builds the editor settings rows for an indicator visualization: an include-today toggle, a
 * difference-mode picker and a positive-color picker, after any rows from the base class and a
 * type row that subclasses may add. Each row gets two callbacks. The setup callback copies the
 * current value from Settings into the row. The other callback either writes a toggle back or
 * opens a popup list. Popup items carry a string key that their selection callback turns back into
 * a settings value before notifying listeners.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorBaseIndicatorSettingsProvider : RPEditorBaseSettingsProvider
	{
        public RPEditorBaseIndicatorSettingsProvider(CPViewBase parentView, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec, Infragistics.ReportPlus.DashboardModel.VisualizationSettings settings) :
            base(parentView, vizSpec, settings)
        {
        }

        /// <summary>
        /// The settings given to the constructor must be IndicatorVisualizationSettings. Otherwise
        /// every access to this property throws InvalidCastException, because the cast is repeated
        /// on each read.
        /// </summary>
        public Infragistics.ReportPlus.DashboardModel.IndicatorVisualizationSettings Settings => (Infragistics.ReportPlus.DashboardModel.IndicatorVisualizationSettings)_settings;

        public override CPList ResolveSettingsList()
        {
            CPList list = base.ResolveSettingsList();

            VisualizationHelper.ResolveType(Settings);

            // The same group value is passed to every row added here, including the row a subclass
            // adds in AddTypeSetting.
            string g = "";
            // The type row is placed right after the base rows and before the three indicator
            // rows.
            AddTypeSetting(list, g);
            list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.IndicatorVisualizationIncludeToday, g, RPEditorSettingsDisplayValueType.Bool, 
                (i) => { this.UpdateIncludeToday((RPEditorSettingsInfo)i); }, (i) => { this.SetupIncludeToday((RPEditorSettingsInfo)i); }));
            list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.IndicatorVisualizationDifferenceMode, g, RPEditorSettingsDisplayValueType.String, 
                (c) => { this.ShowDifferenceModeList((RPEditorSettingsBaseCell)c); }, (i) => { this.SetupDifferenceMode((RPEditorSettingsInfo)i); }));
            list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SparklinesPositiveColor, g, RPEditorSettingsDisplayValueType.String, 
                (c) => { this.ShowColorList((RPEditorSettingsBaseCell)c); }, (i) => { this.SetupColor((RPEditorSettingsInfo)i); }));

            return list;
        }

        /// <summary>
        /// This is a hook for subclasses; the base version adds no row.
        /// </summary>
        protected virtual void AddTypeSetting(CPList list, string group)
        {
        }

        private void UpdateIncludeToday(RPEditorSettingsInfo info)
        {
            Settings.IncludeToday = info.DisplayBool;
            // Include-today passes false here and also reports a viz spec update. Difference mode
            // and color pass true and report only a settings update.
            NotifySettingsUpdated(false);
            NotifyVizSpecUpdated();
        }

        private void SetupIncludeToday(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.IncludeToday;
        }

        private void SetupDifferenceMode(RPEditorSettingsInfo info)
        {
            // The serialized enum string doubles as the localization key for the displayed text.
            string v = DashboardEnumSerialization.WriteIndicatorDifferenceMode(Settings.DifferenceMode);
            info.DisplayString = NativeEMLocalizeUtil.Localize(v);
        }

        private void ShowDifferenceModeList(RPEditorSettingsBaseCell cell)
        {
            CPList list = new CPList();
            DashboardIndicatorDifferenceMode currentMode = Settings.DifferenceMode;
            // The three modes are always listed in this fixed order. Only the item whose mode
            // equals the current one is marked selected.
            list.Add(CreateItemForDifferenceMode(DashboardIndicatorDifferenceMode.None, cell.CurrentHeight, currentMode));
            list.Add(CreateItemForDifferenceMode(DashboardIndicatorDifferenceMode.Percent, cell.CurrentHeight, currentMode));
            list.Add(CreateItemForDifferenceMode(DashboardIndicatorDifferenceMode.Value, cell.CurrentHeight, currentMode));
            cell.ShowCellPopup(list);
        }

        private CPPopupListItem CreateItemForDifferenceMode(DashboardIndicatorDifferenceMode mode, double height, DashboardIndicatorDifferenceMode currentMode)
        {
            string val = DashboardEnumSerialization.WriteIndicatorDifferenceMode(mode);
            // The serialized mode string is the item's value. The selection callback receives it
            // back as o and deserializes it in IndicatorDifferenceModeSelected.
            return new CPPopupListItem(ContextId, null, 0,
                NativeEMLocalizeUtil.Localize(val), currentMode == mode, val, height,
                (o) => { IndicatorDifferenceModeSelected((string)o); return true; });
        }

        private void IndicatorDifferenceModeSelected(string mode)
        {
            DashboardIndicatorDifferenceMode dmode = DashboardEnumDeserialization.ReadIndicatorDifferenceMode(mode);
            Settings.DifferenceMode = dmode;
            NotifySettingsUpdated(true);
        }

        private void ShowColorList(RPEditorSettingsBaseCell cell)
        {
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);
            CPList list = new CPList();
            bool positiveIsRed = Settings.PositiveIsRed;
            PathIcon icon = UIPathIcons.Icons().GetFilledCircleIcon();
            // The green item (false) shows the theme's CFHiColor and the red item (true) shows
            // CFLowColor. For example, if PositiveIsRed is true, the second item is marked
            // selected, and SetupColor shows CFLowColor on the row.
            list.Add(CreateItemForColor(false, icon, theme.CFHiColor, cell.CurrentHeight, positiveIsRed));
            list.Add(CreateItemForColor(true, icon, theme.CFLowColor, cell.CurrentHeight, positiveIsRed));
            cell.ShowCellPopup(list);
        }

        private void SetupColor(RPEditorSettingsInfo info)
        {
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);
            bool positivRed = Settings.PositiveIsRed;
            info.SelectionIcon = UIPathIcons.Icons().GetFilledCircleIcon();
            info.SelectionIconColor = positivRed ? theme.CFLowColor : theme.CFHiColor;
            info.SelectionIconOutlineOnly = false;
        }

        private CPPopupListItem CreateItemForColor(bool red, PathIcon icon, int color, double height, bool currentIsRed)
        {
            string val = red ? EMLocalizationKeys.Red : EMLocalizationKeys.Green;
            // The item value is the Red or Green localization key. The callback maps any value
            // equal to the Red key to true and anything else to false.
            return new CPPopupListItem(ContextId, icon, color,
                NativeEMLocalizeUtil.Localize(val), currentIsRed == red, val, height,
                (o) => { string s = (string)o; ColorSelected(s == EMLocalizationKeys.Red); return true; });
        }

        private void ColorSelected(bool red)
        {
            Settings.PositiveIsRed = red;
            NotifySettingsUpdated(true);
        }
    }
}
