/*
 * Extends the category chart settings list with a single compact-labels toggle, which reads
 * Settings.UseCompactLabels when set up and, on change, writes the new value back and calls
 * NotifySettingsUpdated.
 */
namespace Infragistics
{
	public class RPEditorTimeSeriesSettingsProvider : RPEditorCategoryChartSettingsProvider
    {
	    public RPEditorTimeSeriesSettingsProvider(CPViewBase parentView, Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizSpec, Infragistics.ReportPlus.DashboardModel.VisualizationSettings settings) : base(parentView, vizSpec, settings)
		{
		}

		public override CPList ResolveSettingsList()
        {
            CPList returnList = base.ResolveSettingsList();

            // An empty category string, so the toggle is not placed under a named group.
            var categoryStr = "";

			// Added after all inherited entries, so it is last in the list.
			returnList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.CompactLabels, categoryStr, RPEditorSettingsDisplayValueType.Bool, i => ShowCompactLabels((RPEditorSettingsInfo)i), i => SetupShowCompactLabels((RPEditorSettingsInfo)i)));

			return returnList;
        }

        private void SetupShowCompactLabels(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.UseCompactLabels;
        }

        private void ShowCompactLabels(RPEditorSettingsInfo info)
        {
            Settings.UseCompactLabels = info.DisplayBool;
            NotifySettingsUpdated(true);
        }
    }
}
