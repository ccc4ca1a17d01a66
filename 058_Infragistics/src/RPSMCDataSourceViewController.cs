/*
 * Shows the first screen for configuring a Salesforce Marketing Cloud data source. It adds a
 * required tenant subdomain text field to the settings list built by the base class. Editing that
 * field writes the value into _dataSource, updates the credentials picker and rechecks the Done
 * button. Done is enabled only once a subdomain is set and an account has been chosen, in either
 * order. Completing the screen pushes the account verification screen with the same data source,
 * account, editing flag and completion block, so the result reaches the caller from there.
 */
namespace Infragistics
{
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DashboardModel;

    public class RPSMCDataSourceViewController : RPBaseDataSourceViewController
    {
        public RPSMCDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {

        }

        public override string HeaderTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SalesForceMarketingCloudAddAccount); }
        }

        public override string HeaderSubTitle
        {
            get
            {
                return "";
            }
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.SalesforceMarketingCloud);
        }

        protected override void SetChildrenItems(CPList items)
        {
            base.SetChildrenItems(items);
            items.Add(CreateTenantSubdomainEditorSetting());
        }

        private RPEditorSettingsInfo CreateTenantSubdomainEditorSetting()
        {
            // The first block stores the typed text in the data source and refreshes the controls
            // that depend on it. The second fills the field's text from the data source, so an
            // existing subdomain appears when the field is loaded.
            var editorSettingsInfo = RPEditorSettingsInfo.CreateProperty(
                                                            EMLocalizationKeys.SalesForceMarketingCloudTenantSubdomain,
                                                            "",
                                                            RPEditorSettingsDisplayValueType.TextInput,
                                                            _ =>
                                                            {
                                                                var settingsInfo = (RPEditorSettingsInfo) _;
                                                                SalesForceMarketingCloudProviderModel.SetTenantSubdomain(_dataSource, settingsInfo.DisplayString);
                                                                ToggleCredentialsPicker(ShouldEnableCredentialsPicker());
                                                                UpdateDoneButtonState();
                                                            },
                                                            _ =>
                                                            {
                                                                ((RPEditorSettingsInfo) _).DisplayString = SalesForceMarketingCloudProviderModel.GetTenantSubdomain(_dataSource);
                                                            });

            editorSettingsInfo.PreventInputSpaces = true;
            editorSettingsInfo.IsRequired = true;
            editorSettingsInfo.AccessibilityName = "textField_tenantSubdomain";

            return editorSettingsInfo;
        }

        void UpdateDoneButtonState()
        {
            // For example, with a non-empty subdomain but no account yet, Done stays disabled
            // until CredentialsRecieved runs this check again. Clearing the subdomain disables
            // Done whatever the account.
            if (!CPStringUtility.IsNullOrEmpty(SalesForceMarketingCloudProviderModel.GetTenantSubdomain(_dataSource)) && _account != null)
                EnableDone();
            else 
                DisableDone();
        }

        protected override bool ShouldEnableCredentialsPicker()
        {
            // The picker depends only on the subdomain and not on an account, so credentials can
            // be chosen as soon as the field is non-empty.
            return !CPStringUtility.IsNullOrEmpty(SalesForceMarketingCloudProviderModel.GetTenantSubdomain(_dataSource));
        }

        protected override void CredentialsRecieved()
        {
            UpdateDoneButtonState();
        }

        #region Overridden Methods

        protected override void OnCompleted(MetadataBrowserItem metadataItem)
        {
            // The base completion path is replaced and nothing is returned from here. The pushed
            // screen calls _onCompleted after it has verified the account.
            var rvc = new RPSMCDataSourceAccountViewController(ContextId ,_account, _dataSource, _isEditing, _onCompleted);
            NavigationController.PushViewController(rvc, true);
        }
        #endregion
    }
}
