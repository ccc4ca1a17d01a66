/*
 * Adds settings entries for asset visualizations on top of the base provider's list: a zoom toggle
 * and an image size choice, only when the widget's resource is an image. Each entry pairs a block
 * that sets up the displayed value from the AssetVisualizationSettings with a block that handles a
 * change. Changes write back into the settings and call NotifySettingsUpdated(true). The image
 * size popup offers Original, Fit and Fill, with the current mode marked. Each popup item's value
 * is the serialized mode string, which is read back into the enum when the item is picked.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;

namespace Infragistics
{
    public class RPEditorVisualizationSettingsResource : RPEditorBaseSettingsProvider
    {
        public RPEditorVisualizationSettingsResource(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings)
        {
            _settings = settings;
        }

        public AssetVisualizationSettings AssetSettings
        {
            get
            {
                return (AssetVisualizationSettings)_settings;
            }
        }

        public override CPList ResolveSettingsList()
        {
            CPList settings = base.ResolveSettingsList();

            // With no resource, or a resource that is not an image, the list is returned as the
            // base provider built it.
            if (WidgetProxy.Resource != null && WidgetProxy.Resource.IsImage())
            {
                settings.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ZoomEnabled, "", RPEditorSettingsDisplayValueType.Bool, new ObjectBlock(
                (i) =>
                {
                    ZoomEnabledChanged((RPEditorSettingsInfo)i);
                }),
               new ObjectBlock(
                   (i) =>
                   {
                       SetupZoomEnabled((RPEditorSettingsInfo)i);
                   })));

                settings.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.AdjustImageSize, "", RPEditorSettingsDisplayValueType.String, new ObjectBlock(
                 (c) =>
               {
                   ShowImageSizeList((RPEditorSettingsBaseCell)c);
               }),
               new ObjectBlock(
                   (i) =>
                   {
                       SetupImageContentMode((RPEditorSettingsInfo)i);
                   })));
            }

            return settings;
        }

        private void SetupZoomEnabled(RPEditorSettingsInfo info)
        {
            info.DisplayBool = (_settings as AssetVisualizationSettings).ZoomEnabled;
        }

        private void ZoomEnabledChanged(RPEditorSettingsInfo info)
        {
            (_settings as AssetVisualizationSettings).ZoomEnabled = info.DisplayBool;
            NotifySettingsUpdated(true);
        }

        private void SetupImageContentMode(RPEditorSettingsInfo info)
        {
            // The serialized mode string serves as the localization key for the displayed label.
            string imageContentModeString = DashboardEnumSerialization.WriteContentModeType((_settings as AssetVisualizationSettings).ContentMode);
            info.DisplayString = NativeEMLocalizeUtil.Localize(imageContentModeString);
        }

        private void ShowImageSizeList(RPEditorSettingsBaseCell cell)
        {
            var items = new CPList();

            // The current mode is read once, so that the matching item among the three is shown as
            // selected.
            DashboardContentModeType currentMode = (_settings as AssetVisualizationSettings).ContentMode;

            items.Add(CreateItemForImageContentMode(DashboardContentModeType.Original, null, cell.CurrentHeight, currentMode));
            items.Add(CreateItemForImageContentMode(DashboardContentModeType.Fit, null, cell.CurrentHeight, currentMode));
            items.Add(CreateItemForImageContentMode(DashboardContentModeType.Fill, null, cell.CurrentHeight, currentMode));

            cell.ShowCellPopup(items);
        }

        private CPPopupListItem CreateItemForImageContentMode(DashboardContentModeType mode,
            PathIcon icon, double height, DashboardContentModeType currentMode)
        {
            string imageContentModeString = DashboardEnumSerialization.WriteContentModeType(mode);

            // The serialized mode string is also the item's value, which comes back as o in the
            // block and is parsed in ImageContentModeSelected.
            return new CPPopupListItem(ContextId, icon, 0,
                    NativeEMLocalizeUtil.Localize(imageContentModeString),
                    currentMode == mode,
                    imageContentModeString, height,
                    new CancellableObjectBlock(
                    (o) =>
                    {
                        ImageContentModeSelected((string)o);
                        return true;
                    })
                    );
        }

        private void ImageContentModeSelected(string mode)
        {
            // Turns the serialized string from the popup item back into the enum, reversing
            // WriteContentModeType.
            var contentMode = DashboardEnumDeserialization.ReadContentModeType(mode);

            (_settings as AssetVisualizationSettings).ContentMode = contentMode;

            NotifySettingsUpdated(true);
        }
    }
}
