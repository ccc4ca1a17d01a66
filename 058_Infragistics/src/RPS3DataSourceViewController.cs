/*
 * Drives the S3 setup screen. The user first picks a region, which unlocks the credentials picker.
 * Once credentials arrive, a metadata request resolves the account id, which is stored on the data
 * source before Done is enabled. Region choices come from RPAWSCommons and are written to the data
 * source through S3ProviderModel as soon as they are picked.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPS3DataSourceViewController : RPBaseDataSourceViewController
    {
        /// <summary>
        /// Region code read from the data source. Null keeps the credentials picker disabled.
        /// </summary>
        private string _region;

        public RPS3DataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
            : base(contextId, dataSource, isEditing, onCompleted)
        {
            _region = S3ProviderModel.Region(dataSource);
        }

        public override string HeaderTitle
        {
            get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditDataSourceTitle : EMLocalizationKeys.AddDataSourceTitle), "%@", DatasourceUIMetadata.GetProviderName(ProviderKeys.S3ProviderKey)); }
        }

        public override string HeaderSubTitle
        {
            get { return ""; }
        }

        protected override bool ShouldEnableCredentialsPicker()
        {
            return _region != null;
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), null);
        }

        /// <summary>
        /// The region row goes in before the base rows, so it comes first.
        /// </summary>
        protected override void SetChildrenItems(CPList items)
        {
            var regionItem = RPEditorSettingsInfo.CreateProperty("Region", "", RPEditorSettingsDisplayValueType.String,
                i => { ShowRegionList((RPEditorSettingsBaseCell)i); },
                i => { SetupRegion((RPEditorSettingsInfo)i); });
            items.Add(regionItem);
            base.SetChildrenItems(items);
        }

        private void ShowRegionList(RPEditorSettingsBaseCell cell)
        {
            var popupItems = new CPList();
            var regions = RPAWSCommons.GetRegionNames();
            for (var i = 0; i < regions.Count; i++)
            {
                var region = (string)regions[i];
                var displayName = RPAWSCommons.GetRegionDisplayName(region);
                // Picking a region stores it and re-evaluates only the credentials picker. No
                // catalog or account reload happens on this screen.
                popupItems.Add(new CPPopupListItem(ContextId, null, 0, displayName, region == _region, region, new CancellableObjectBlock(o =>
                {
                    _region = (string)o;
                    S3ProviderModel.SetRegion(_dataSource, _region);
                    ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), null);
                    return true;
                })));
            }
            cell.ShowCellPopup(popupItems);
        }

        private void SetupRegion(RPEditorSettingsInfo info)
        {
            info.DisplayString = _region != null ? RPAWSCommons.GetRegionDisplayName(_region) : "";
            info.IsRequired = true;
        }

        protected override void SetCredential()
        {
            // The credential model is built from a copy made by a JSON round trip, with the
            // account cleared on that copy. _dataSource keeps its account while the picker sees
            // none, and the current account is supplied as AccountMetadata instead.
            var dataSource = new DataSource(DataSource.ToJson());
            S3ProviderModel.SetAWSAccount(dataSource, null);
            _credentials = CreateCredentialModel(dataSource);
            _credentials.SkipAssignment = true;
            _credentials.AccountMetadata = _account;
            ShowSelectCredentialsViewController();
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.S3);
        }

        protected override void CredentialsRecieved()
        {
            TaskHandle th = null;
            // Progress is shown before the request exists, so the cancel action uses th?.Cancel(),
            // which does nothing if cancel is pressed before th is assigned.
            ProgressHelper.ShowProgress(View, null, () => { th?.Cancel(); }, true, true);
            th = MetadataClient.GetAdditionalMetadata(_dataSource, null, _account,
                o =>
                {
                    ProgressHelper.HideProgress(View, true);
                    var list = (CPList)o;
                    // Exactly one result is expected. Zero or several results, for example two
                    // items, leave the account unset and EnableDone is not called, with no message
                    // shown.
                    if (list.Count != 1)
                    {
                        return;
                    }
                    var item = (MetadataItem)list[0];
                    S3ProviderModel.SetAWSAccount(_dataSource, item.Id);
                    EnableDone();
                }, e =>
                {
                    ProgressHelper.HideProgress(View, true);
                    CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), RPUIUtility.GetErrorMessage(ContextId, e), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                });
        }
    }
}
