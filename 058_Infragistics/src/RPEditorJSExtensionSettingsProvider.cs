/*
 * Adds a custom-visualization row to the base editor settings list, showing the current title with
 * a swap icon. Selecting the row opens a large modal dialog that is given the same settings
 * object. When the dialog returns a new URL and title, both are written onto those shared settings
 * and an update is announced.
 */
using System;
using System.Windows.Interop;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorJSExtensionSettingsProvider : RPEditorBaseSettingsProvider
    {
        private DIYVisualizationSettings _vizSettings;

        public RPEditorJSExtensionSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec,
            VisualizationSettings settings) : base(parentView, vizSpec, settings)
        {
            // The cast requires the settings passed in to be DIYVisualizationSettings; any other
            // type throws InvalidCastException at construction.
            _vizSettings = (DIYVisualizationSettings)_settings;
        }

        public override CPList ResolveSettingsList()
        {
            var settingsList = (CPList)base.ResolveSettingsList();

            // Custom visualization
            string settingsId = "";
            // The first block handles selection, using the tapped view to anchor the dialog; the
            // second fills the row's icon and display text.
            settingsList.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomVisualization), settingsId, RPEditorSettingsDisplayValueType.String,
                new ObjectBlock((objView)=>
                {
                    ChangeVisualization((CPViewBase) objView);
                }), new ObjectBlock((obj) =>
                {
                    var settings = (RPEditorSettingsInfo) obj;
                    settings.TriggerIcon = EMIcons.Icons().GetSwapIcon();
                    settings.DisplayString = _vizSettings.Title;
                })));
            return settingsList;
        }

        private void ChangeVisualization(CPViewBase relativeView)
        {
            var oldSettings = (DIYVisualizationSettings)_vizSettings.Clone();
            var diyVizSpec = WidgetProxy.Widget.VisualizationDataSpec;
            var cvc = new RPEditorCustomVisualizationViewController(ContextId, FeaturesDelegate, _vizSettings,
                new DoubleObjectBlock((newUrl, newTitle) =>
                {
                    _vizSettings.Url = (string) newUrl;
                    _vizSettings.Title = (string) newTitle;
                    // Notifies only after both URL and title are set, so listeners never see one
                    // updated without the other.
                    NotifySettingsUpdated(true);
                }));
            CPPopupManager.ShowLargeScreenModalDialog(relativeView, cvc, true);
        }
    }
}
