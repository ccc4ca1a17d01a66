/*
 * Drives the setup screen for this Azure data source, where a URL endpoint and a MicrosoftLive
 * sign-in replace the usual name and credential fields. Editing the URL stores it in the data
 * source, and the sign-in row is enabled only while that URL is valid. Signing in stores the
 * account id on the data source. Once both the URL and the account exist,
 * UpdateAfterCredentialsSet runs. Done completes the flow directly through CallOnComplete instead
 * of pushing another screen.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPAzureASDataSourceViewController : RPSqlDataSourceViewController
    {
        /// <summary>
        /// Sign-in action row kept in a field because UpdateSignInState and the row's own setup
        /// callback both change it after creation. It must be assigned before UpdateSignInState
        /// runs, since that method dereferences it.
        /// </summary>
        private RPEditorSettingsInfo signInActionInfo;

        public RPAzureASDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
            : base(contextId, dataSource, isEditing, onCompleted)
        {
            // Prepares the data source through the provider model before any row reads from it.
            AzureAnalysisServicesProviderModel.SetupDataSource(dataSource);
        }

        public override string HeaderTitle
        {
            // The localized title contains a "%@" placeholder, which is replaced with the
            // provider's display name.
            get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditDataSourceTitle : EMLocalizationKeys.AddDataSourceTitle), "%@", DatasourceUIMetadata.GetProviderName(ProviderKeys.AzureAnalysisServicesKey)); }
        }

        public override string HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureUrlEndpoint);
            }
        }

        protected override bool HasNameProperty
        {
            get { return false; }
        }

        protected override bool HasCredentials
        {
            get { return false; }
        }

        protected override void SetSubSectionItems(CPList items)
        {
            signInActionInfo = RPEditorSettingsInfo.CreateProperty(null, "", RPEditorSettingsDisplayValueType.Action,
                x => { SignIn(); },
                x =>
                {
                    // The row label is the signed-in account's email when the stored account id
                    // resolves to a provider token state. Otherwise it is the sign-in localization
                    // key, so a data source with no account id yet shows sign in.
                    string accountEmail = null;
                    var accountId = AzureAnalysisServicesProviderModel.GetAccountId(_dataSource);
                    if (accountId != null)
                    {
						var smState = (ProviderTokenState)RVUtility.Utility(ContextId).ResolveProviderForId(accountId);
                        if (smState != null)
                        {
                            accountEmail = smState.TokenState.UserInfo.GetEmail();
                        }           
                    }
                    signInActionInfo.DisplayNameLocalizationKey = accountEmail != null ? accountEmail : EMLocalizationKeys.SignIn;
                });
            // Sets the disabled flag from the current URL without refreshing, because the row has
            // not been added to the list yet.
            UpdateSignInState(false, null);
            items.Add(signInActionInfo);
            base.SetSubSectionItems(items);
        }

        protected override void SetChildrenItems(CPList items)
        {
            var item = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.UrlEndpoint, "", RPEditorSettingsDisplayValueType.TextInput, i =>
            {
                var info = (RPEditorSettingsInfo)i;
                AzureAnalysisServicesProviderModel.SetURL(_dataSource, info.DisplayString);
                DataSourceServerSettingsChanged();
                UpdateSignInState(true, info);
                // When a URL changes and a sign-in already exists, the post-credentials update
                // runs again, so the new endpoint is used with the same account.
                if (AzureAnalysisServicesProviderModel.GetAccountId(_dataSource) != null)
                {
                    UpdateAfterCredentialsSet();
                }
            }, i =>
            {
                var url = AzureAnalysisServicesProviderModel.GetURL(_dataSource);
                ((RPEditorSettingsInfo)i).DisplayString = url;
            });
            item.PreventInputSpaces = true;
            item.IsRequired = true;
            item.DisplayHint = "asazure://";
            item.AccessibilityName = "textField_UrlEndpoint";
            item.ValidationErrorMsg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidDsUrl);
            // The message is localized first, and then its "%@" is filled with the localized
            // provider name of the data source.
            item.ValidationErrorMsg = item.ValidationErrorMsg.Replace("%@", NativeEMLocalizeUtil.Localize(_dataSource.Provider));
            items.Add(item);
        }

        private void SignIn()
        {
            // When the web view callback resolves a provider from its result, that provider is
            // stored as the account, the sign-in screen is popped and setup continues. A null
            // provider leaves the screen open and stores nothing.
            var linkDropboxVC = RVUtility.Utility(ContextId).CreateLinkProviderWebViewController(CloudProviderType.MicrosoftLive, null, i =>
            {
                var provider = RVUtility.Utility(ContextId).ResolveProvider(i, true);
                if (provider != null)
                {
                    AzureAnalysisServicesProviderModel.SetAccountId(_dataSource, provider);
                    NavigationController.PopViewController(false);
                    UpdateAfterCredentialsSet();
                }
            });
            // Nothing is pushed if the sign-in controller could not be created.
            if (linkDropboxVC != null)
            {
                NavigationController.PushViewController(linkDropboxVC, true);
            }

        }

        private void UpdateSignInState(bool refreshData, RPEditorSettingsInfo justChanged)
        {
            // The sign-in row is enabled only while the data source holds a valid URL. When
            // refreshData is true, the row that just changed is refreshed as well.
            signInActionInfo.IsDisabled = !AzureAnalysisServicesProviderModel.HasValidURL(_dataSource);
            if (refreshData)
            {
                RefreshData(justChanged);
            }
        }

        protected override void DoneButtonPressed()
        {
            CallOnComplete(false);
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.AzureAnalysisServices);
        }
    }
}
