/*
 * Drives the Athena setup screen on top of the shared SQL data source controller. The credentials
 * picker stays off until a region is chosen. Once an account arrives, GetDatabases loads the data
 * catalogs, and only after that succeeds does LoadWorkgroups fill the workgroup list. Region,
 * workgroup, catalog and query result location are written straight into the data source through
 * AthenaProviderModel as the user picks them. Done hands the chosen account to the next database
 * screen.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class RPAthenaDataSourceViewController : RPSqlDataSourceViewController
    {
        /// <summary>
        /// Region code read from the data source and updated by the region picker. Null means no
        /// region has been picked, which keeps the credentials picker disabled.
        /// </summary>
        private string _region;
        private string _workgroup;
        /// <summary>
        /// Workgroup metadata items filled by LoadWorkgroups. This stays null until that request
        /// succeeds, and until then the workgroup popup opens empty.
        /// </summary>
        private CPList _workgroups;

        public RPAthenaDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
            : base(contextId, dataSource, isEditing, onCompleted)
        {
            _region = AthenaProviderModel.Region(dataSource);
            _workgroup = AthenaProviderModel.Workgroup(dataSource);
        }

        /// <summary>
        /// The picker state is recomputed each time the view appears, because the region may
        /// already be set when an existing data source is being edited.
        /// </summary>
        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), null);
        }

        protected override bool HasHostProperty
        {
            get { return false; }
        }

        protected override bool HasPortProperty
        {
            get { return false; }
        }

        /// <summary>
        /// Only the region gates the picker here. An empty string also counts as set, whereas
        /// IsAuthorizationInfoReady treats an empty region as missing.
        /// </summary>
        protected override bool ShouldEnableCredentialsPicker()
        {
            return _region != null;
        }

        public override string HeaderTitle
        {
            get { return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditAthena : EMLocalizationKeys.AddNewAthena); }
        }

        public override string HeaderSubTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDataConnection); }
        }

        protected override string DatabaseSectionTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AthenaDataSource); }
        }

        protected override DataSourceBaseDSH GetDataSourceDSH()
        {
            return new AthenaDataSourceDSH(ContextId, FilterSubItemsBlock);
        }

        /// <summary>
        /// The region row is added before the base rows, so it is the first item in this section.
        /// </summary>
        protected override void SetChildrenItems(CPList items)
        {
            var regionItem = RPEditorSettingsInfo.CreateProperty("Region", "", RPEditorSettingsDisplayValueType.String,
                i => { ShowRegionList((RPEditorSettingsBaseCell)i); },
                i => { SetupRegion((RPEditorSettingsInfo)i); });
            items.Add(regionItem);
            base.SetChildrenItems(items);
        }

        /// <summary>
        /// The workgroup and query result location rows come after the base sub-section rows. Both
        /// stay disabled until a region and an account are both present.
        /// </summary>
        protected override void SetSubSectionItems(CPList items)
        {
            base.SetSubSectionItems(items);

            var item = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Workgroup), "", RPEditorSettingsDisplayValueType.String,
              i => { ShowWorkgroupList((RPEditorSettingsBaseCell)i); },
              i => { SetupWorkgroup((RPEditorSettingsInfo)i); });
            items.Add(item);

            var urlItem = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QueryResultLocation), "", RPEditorSettingsDisplayValueType.TextInput,
                i => { UserUpdatedUrl((RPEditorSettingsInfo)i); },
                i => { SetupUrl((RPEditorSettingsInfo)i); });
            items.Add(urlItem);
        }

        /// <summary>
        /// Builds one popup entry per region code, in the order given by GetRegionNames. Each entry
        /// is labelled with its display name and is checked when it matches the current region.
        /// </summary>
        private void ShowRegionList(RPEditorSettingsBaseCell cell)
        {
            var popupItems = new CPList();
            var regions = RPAWSCommons.GetRegionNames();
            for (var i = 0; i < regions.Count; i++)
            {
                var region = (string)regions[i];
                var displayName = RPAWSCommons.GetRegionDisplayName(region);
                popupItems.Add(new CPPopupListItem(ContextId, null, 0, displayName, region == _region, region, new CancellableObjectBlock(o =>
                {
                    _region = (string)o;
                    AthenaProviderModel.SetRegion(_dataSource, _region);
                    // If an account is already chosen, a new region forces the account to be
                    // re-verified and the catalogs to be reloaded. If not, as with a first region
                    // pick before any sign-in, only the picker's enabled state is updated.
                    if (IsAuthorizationInfoReady())
                    {
                        _updateAccount = true;
                        GetDatabasesAndVerifyAccount();
                    }
                    else
                    {
                        ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), null);
                    }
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

        private void ShowWorkgroupList(RPEditorSettingsBaseCell cell)
        {
            var popupItems = new CPList();
            if (_workgroups != null)
            {
                for (var i = 0; i < _workgroups.Count; i++)
                {
                    var item = (MetadataItem)_workgroups[i];
                    // Workgroups are matched and stored by display name rather than by Id, so the
                    // data source keeps the name of the chosen workgroup.
                    popupItems.Add(new CPPopupListItem(ContextId, null, 0, item.DisplayName, item.DisplayName == _workgroup, item.DisplayName, new CancellableObjectBlock(o =>
                    {
                        _workgroup = (string)o;
                        AthenaProviderModel.SetWorkGroup(_dataSource, _workgroup);
                        UpdateGrid();
                        return true;
                    })));
                }
            }

            cell.ShowCellPopup(popupItems);
        }

        private void SetupWorkgroup(RPEditorSettingsInfo info)
        {
            info.IsDisabled = !IsAuthorizationInfoReady();
            info.DisplayString = _workgroup;
        }

        /// <summary>
        /// Virtual so that subclasses can change how the edited text is stored. Here the raw field
        /// text becomes the output location; SetupUrl blocks spaces from being typed.
        /// </summary>
        protected virtual void UserUpdatedUrl(RPEditorSettingsInfo info)
        {
            AthenaProviderModel.SetOutputLocation(_dataSource, info.DisplayString);
        }

        private void SetupUrl(RPEditorSettingsInfo info)
        {
            // A stored output location marks the controller as editing. That flag changes
            // HeaderTitle and is passed on to the next controller by DoneButtonPressed.
            var value = AthenaProviderModel.OutputLocation(_dataSource);
            if (value != null)
            {
                _isEditing = true;
                info.DisplayString = value;
            }

            info.PreventInputSpaces = true;
            info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AthenaUrlHint);
            info.AccessibilityName = "textField_UrlEndpoint";
            info.IsDisabled = !IsAuthorizationInfoReady();
        }

        private bool IsAuthorizationInfoReady()
        {
            // Ready means a non-empty region plus a chosen account. For example, region
            // "us-east-1" with no account gives false.
            return !(CPStringUtility.IsNullOrEmpty(_region) || _account == null);
        }

        private void LoadWorkgroups()
        {
            // Workgroups are requested with the current account. Both callbacks hide the progress
            // overlay first. On error an alert is shown and _workgroups keeps its previous value.
            var task = MetadataClient.GetAdditionalMetadata(_dataSource, EngineConstants.AthenaWorkgroups, _account,
              m =>
              {
                  HideProgress();
                  _workgroups = (CPList)m;
              },
              e =>
              {
                  HideProgress();
                  CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), RPUIUtility.GetErrorMessage(ContextId, e), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
              });
            // The progress overlay is shown after the request has started, so that its cancel
            // action can reach the task.
            ShowProgress(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadingWorkgroups), () => task.Cancel());
        }

        protected override void CredentialsRecieved()
        {
            GetDatabases();
        }

        public override string GetDbPropertyName()
        {
            // Catalogs take the place of databases on this screen, so the property name returned
            // is the data catalog one.
            return AthenaProviderModel.DATASOURCE_DATACATALOG;
        }

        protected override void GetDatabases()
        {
            var task = MetadataClient.GetAdditionalMetadata(_dataSource, EngineConstants.AthenaDataCatalogs, _account,
              dts =>
              {
                  HideProgress();
                  // Catalogs are handed to the base list before the workgroup request is chained.
                  // If the catalog request fails, workgroups are never loaded.
                  SetDatabases((CPList)dts);
                  LoadWorkgroups();
              },
              e =>
              {
                  HideProgress();
                  CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), RPUIUtility.GetErrorMessage(ContextId, e), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
              });
            ShowProgress("", () => task.Cancel());
        }

        protected override void DatabaseItemSelected(RPEditorSettingsInfo info, MetadataItem metadataItem)
        {
            // The data catalog is written only when the selection changes. RefreshData runs either
            // way, so the picked row is updated.
            if (SelectedMetadataItem != metadataItem)
            {
                SelectedMetadataItem = metadataItem;
                AthenaProviderModel.SetDataCatalog(_dataSource, metadataItem.DisplayName);
            }

            RefreshData(info);
        }

        protected override void DoneButtonPressed()
        {
            // The next screen receives the account chosen here together with the editing flag and
            // _onCompleted, which is passed on rather than called here.
            var nextViewController = new RPAthenaDatabaseViewController(ContextId, _dataSource, _isEditing, _account, _onCompleted);
            NavigationController.PushViewController(nextViewController, true);
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Athena);
        }

        protected override string NoDatabasesFoundKey
        {
            get { return EMLocalizationKeys.SQLNoDataCatalogFound; }
        }
    }
}
