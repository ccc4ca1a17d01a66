/*
 * Builds the editor settings list for a treemap visualization: the base entries plus a show-values
 * toggle and a start-color picker. Each entry pairs a setup callback, which copies the current
 * value from the treemap settings into the editor entry, with a change callback, which writes the
 * edited value back and calls NotifySettingsUpdated. The Settings property casts the base
 * _settings to treemap settings, so the constructor must receive treemap settings.
 */
using System.Windows.Media;

namespace Infragistics
{
    public class RPEditorTreemapSettingsProvider : RPEditorBaseSettingsProvider
    {
		#region properties and fields

        // none currently - pretty much base is enough.
		
        #endregion

		#region constructors

		public RPEditorTreemapSettingsProvider(CPViewBase parentView, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec, Infragistics.ReportPlus.DashboardModel.VisualizationSettings settings)
            : base(parentView, vizSpec, settings)
		{
		}

		#endregion

		#region settings

        public override CPList ResolveSettingsList()
        {
            // The base entries come first; the two treemap entries are appended after them.
            CPList list = base.ResolveSettingsList();

            string details = "";

            list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ShowValues, details, RPEditorSettingsDisplayValueType.Bool, delegate(object i)
            {
                this.ShowValuesValueChanged((RPEditorSettingsInfo)i);
            }, delegate(object i)
            {
                this.SetupShowValues((RPEditorSettingsInfo)i);
            }));

            list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.StartColor, details, RPEditorSettingsDisplayValueType.Color, delegate(object i)
            {
                this.StartColorChanged((RPEditorSettingsInfo)i);
            }, delegate(object i)
            {
                this.SetupStartColor((RPEditorSettingsInfo)i);
            }));

            return list;
        }

        public Infragistics.ReportPlus.DashboardModel.TreeMapVisualizationSettings Settings
        {
            get { return (Infragistics.ReportPlus.DashboardModel.TreeMapVisualizationSettings)this._settings; }
        }

        private void SetupShowLegend(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.ShowLegend;
        }

        private void LegendValueChanged(RPEditorSettingsInfo info)
        {
            Settings.ShowLegend = info.DisplayBool;

            // Passes false to NotifySettingsUpdated, while the show-values and start-color
            // handlers pass true.
            this.NotifySettingsUpdated(false);
        }

        private void SetupShowValues(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.ShowValues;
        }

        private void ShowValuesValueChanged(RPEditorSettingsInfo info)
        {
            Settings.ShowValues = info.DisplayBool;

            this.NotifySettingsUpdated(true);
        }

        private void SetupStartColor(RPEditorSettingsInfo info)
        {
            // The palette comes from the theme named by WidgetProxy.ThemeId, looked up through the
            // manager for this ContextId.
            Infragistics.ReportPlus.DashboardModel.DashboardTheme theme = Infragistics.ReportPlus.DashboardModel.DashboardThemeManager.Manager(this.ContextId).GetTheme(WidgetProxy.ThemeId);

            var settings= this.Settings;
            // A null BrushOffsetIndex counts as 0; otherwise the unwrapped stored value is used.
            int index = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.IsNullInt(settings.BrushOffsetIndex) ? 0 : Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.UnwrapInt(settings.BrushOffsetIndex);

            // Wraps indexes past the palette's end, e.g. with 5 chart colors a stored 7 becomes 7
            // % 5 = 2.
            if (index >= theme.ChartColors.Length)
            {
                index = index % theme.ChartColors.Length;
            }

            // A stored -1 maps to the first color.
            if (index == -1)
            {
                index = 0;
            }

            // The editor gets the whole palette plus a position in it. StartColorChanged stores
            // that position back as BrushOffsetIndex, so an index is persisted rather than a
            // color.
            info.ColorIndex = index;
            info.Colors = theme.ChartColors;
        }

        private void StartColorChanged(RPEditorSettingsInfo info)
        {
            Settings.BrushOffsetIndex = info.ColorIndex;
            this.NotifySettingsUpdated(true);
        }

        #endregion
    }
}
