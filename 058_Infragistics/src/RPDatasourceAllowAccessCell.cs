/*
 * Shows a checkbox-style toggle row that reads and writes the AllowAccess flag of one metadata
 * item. The constructor seeds that flag. For a data source item, it reflects whether the resource
 * item's properties contain the public link key, or the item's own properties when there is no
 * resource item. Any other kind of metadata starts out allowed. The cell then acts as its own
 * checked-state delegate, so IsCellChecked reads the flag and CellCheckedStateChanged writes it
 * back.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
    /// <summary>
    /// Datasource cell which has a radio button and is used to select whether a datasource should allow assets to come through it.
    /// </summary>
    public class RPDatasourceAllowAccessCell: RPGridViewRadioButtonCell {
        MetadataItem _metadataItem;

        public RPDatasourceAllowAccessCell(string contextId, string identifier, MetadataItem metadataItem) : base(contextId, identifier) {
            _metadataItem = metadataItem;

            this.SetOverflowVisiblity(true);
            // The cell derives from the radio button cell but is shown as a checkbox.
            IsRadioButton = false;
            EditMode = CPGridViewCheckBoxEditMode.ClickSelects;

            SetOverflowIcon(EMIcons.Icons().GetHelpIcon());

            // The overflow button is a help icon, and clicking it shows the localized tooltip for
            // five seconds through DisplayHelpInfo.
            OverflowClickedAction = new ObjectBlock(delegate {
                this.DisplayHelpInfo();
            });
            OverFlowButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllowAccessTooltip), null);

            if (_metadataItem is DataSourceItemMetadata) {
                DataSourceItemMetadata md = (DataSourceItemMetadata)_metadataItem;
                // The resource item's properties are checked first; when DataSourceItem is null,
                // AllowAccess keeps whatever value it already had.
                if (md.DataSourceItem != null && md.DataSourceItem.ResourceItem != null) {
                    _metadataItem.AllowAccess = md.DataSourceItem.ResourceItem.Properties.ContainsKey(EngineConstants.PublicLinkId);
                } else if (md.DataSourceItem != null) {
                    _metadataItem.AllowAccess = md.DataSourceItem.Properties.ContainsKey(EngineConstants.PublicLinkId);
                }
                // When editing is not allowed, clicks are ignored and the cell is disabled, but
                // the flag computed above is still shown.
                if (!md.CanEditAllowAccess) {
                    EditMode = CPGridViewCheckBoxEditMode.None;
                    this.Disable();
                }
            } else {
                _metadataItem.AllowAccess = true;
            }

            // The selected state is taken from the flag before this cell becomes its own
            // checked-state delegate on the next line.
            SetSelected(_metadataItem.AllowAccess, false);
            CheckedStateDelegate = this;

            TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllowAccess));
            SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllowAccessDesc));
        }

        public override void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected) {
            _metadataItem.AllowAccess = isSelected == CPCheckedState.Checked;
        }

        public override CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell) {
            return _metadataItem.AllowAccess ? CPCheckedState.Checked : CPCheckedState.Unchecked;
        }

        private void DisplayHelpInfo() {
            OverFlowButton.ShowTooltipForDuration(5.0);
        }
    }
}
