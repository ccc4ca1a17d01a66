/*
 * Handles the last step of adding a Salesforce Marketing Cloud account. Once the user has picked
 * an item in the inherited hierarchy selector, Done copies that item's provider properties onto
 * the data source. It stops if the result would duplicate an existing data source, and otherwise
 * verifies the account chosen on the previous screen. The completion block from the constructor is
 * called with a MetadataBrowserItem only after verification succeeds; a failure shows an alert and
 * leaves this screen open.
 */
namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;

    public class RPSMCDataSourceAccountViewController : RPConfigurableDataSourceHierPropSelectorViewController
    {
        SelectCredentialsForDatasource _credentials;
        AccountMetadata _account;

        public RPSMCDataSourceAccountViewController(string contextId, AccountMetadata account, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {
            _account = account;
        }

        protected override void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
        {
            SalesForceMarketingCloudProviderModel.CopyProperties(fromMetadataItem, toDS);
        }

        private SelectCredentialsForDatasource CreateCredentialModel(BaseDataSource datasource)
        {
            var accountManager = ServiceProvider.AccountManager(ContextId, datasource);
            return new SelectCredentialsForDatasource(ContextId, datasource, accountManager);
        }

        public override void DoneButtonPressed()
        {
            // The duplicate check runs on a new DataSource built from _dataSource's JSON, so
            // _dataSource itself is changed only after the check has passed.
            var ds = new ReportPlus.DashboardModel.DataSource(_dataSource.ToJson());
            CopyProperties(SelectedMetadataItem, ds);

            if (IsDuplicatedDataSource(ds))
            {
                return;
            }

            var metadataItem = new MetadataBrowserItem();
            metadataItem.DataSource = _dataSource;

            // Properties are copied onto both the data source that is sent back and the selected
            // item's own data source, so the two agree when DataSourceItemMetadata is built next.
            CopyProperties(SelectedMetadataItem, _dataSource);
            CopyProperties(SelectedMetadataItem, SelectedMetadataItem.DataSource);
            
            metadataItem.DataSourceItemMetadata = new DataSourceItemMetadata(SelectedMetadataItem);

            OnCompleted(metadataItem);
        }

        private void OnCompleted(MetadataBrowserItem metadataItem)
        {
            var ds = metadataItem.DataSource;

            _credentials = CreateCredentialModel(ds);

            ProgressHelper.ShowProgress(View);

            // SetAccount reports back through a callback. Progress is hidden on both outcomes, and
            // the failure message puts the data source subtitle in place of the {0} placeholder.
            _credentials.SetAccount(_account, new ObjectBlock((r) =>
            {
                if (((ModelResult)r).Status == ModelResult.Success)
                {
                    ProgressHelper.HideProgress(View);
                    _onCompleted(metadataItem);
                }
                else
                {
                    ProgressHelper.HideProgress(View);

                    string message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailedMessage);
                    message = NativeStringUtility.Replace(message, "{0}", RPDatasourceHelper.GetSubtitleForDataSource(ContextId, ds));

                    CPPopupManager.AlertRich(View,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed),
                        message, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                        null, null);
                }
            }));
        }
    }
}
