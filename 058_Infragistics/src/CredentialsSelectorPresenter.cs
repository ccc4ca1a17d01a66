/*
 * Drives a credential-picking screen. The constructor connects the view's events to private
 * handlers. Each time the view appears, it asks the credential manager for credentials that match
 * the provider's allowed account types and fills the list with them. Picking a row passes that
 * pair to the caller's callback. The header button starts creating new credentials: OAuth when the
 * provider allows it, otherwise user/password. The list loads only when the view raises
 * WhenDidAppear.
 */
using System;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal;

namespace Infragistics
{
    public class CredentialsSelectorPresenter
    {
        private readonly ProviderMetadata providerMetadata;
        private readonly ExecutionBlock createNewOAuthCredentialsCallback;
        private readonly ExecutionBlock createNewUserPasswordCredentialsCallback;
        private readonly Action<LabelIdentifierPair> credentialsSelectedCallback;
        private readonly ICredentialsSelectorView view;
        private readonly UIServiceLocator serviceLocator;
        private readonly ICredentialManagerClient credentialManagerClient;

        public CredentialsSelectorPresenter(ProviderMetadata providerMetadata, ExecutionBlock createNewOAuthCredentialsCallback, ExecutionBlock createNewUserPasswordCredentialsCallback, Action<LabelIdentifierPair> credentialsSelectedCallback, ICredentialsSelectorView view, UIServiceLocator serviceLocator)
        {
            this.providerMetadata = providerMetadata;
            this.createNewOAuthCredentialsCallback = createNewOAuthCredentialsCallback;
            this.createNewUserPasswordCredentialsCallback = createNewUserPasswordCredentialsCallback;
            this.credentialsSelectedCallback = credentialsSelectedCallback;
            this.view = view;
            this.serviceLocator = serviceLocator;
            // Resolved once, here. The service locator must already hold an
            // ICredentialManagerClient, because HandleWhenAppear uses the cast result directly.
            credentialManagerClient = (ICredentialManagerClient)serviceLocator.GetService(typeof(ICredentialManagerClient));
            view.WhenReady = () => HandleWhenReady();
            view.WhenDidAppear = () => HandleWhenAppear();
            view.HeaderButtonClicked = HandleHeaderButtonClicked;
            // The view reports selections as plain objects. The cast holds because SetItems only
            // ever receives LabelIdentifierPair lists from this presenter.
            view.ItemSelected = (item) => HandleItemSelected((LabelIdentifierPair)item);
        }
        private void HandleHeaderButtonClicked()
        {
            // OAuth takes precedence: a provider that allows both OAuth and generic accounts still
            // gets the OAuth creation flow here.
            if (providerMetadata.AllowsOAuthAccountType)
            {
                createNewOAuthCredentialsCallback();
            }
            else
            {
                createNewUserPasswordCredentialsCallback();
            }
        }
        private void HandleItemSelected(LabelIdentifierPair item)
        {
            credentialsSelectedCallback(item);
        }
        private void HandleWhenReady()
        {
            view.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Credentials);
            view.Subtitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CredentialsMessage);
            // The header button reuses the Credentials label, the same text as the title.
            view.HeaderButtonText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Credentials);
        }
        private void HandleWhenAppear()
        {
            view.ShowActivityIndicator();
            // Only the flags for allowed account types are switched on. ProviderKey is set only
            // when OAuth is included, narrowing OAuth results to this provider type.
            var filter = new CredentialsFilter();
            if (providerMetadata.AllowsOAuthAccountType)
            {
                filter.IncludeOAuth = true;
                filter.ProviderKey = providerMetadata.ProviderType;
            }

            if (providerMetadata.AllowsGenericAccountType)
            {
                filter.IncludeUserPassword = true;
            }

            // Runs on every appearance, so the list is fetched again each time. The continuation
            // is scheduled on the synchronization context captured here. A fault shows the inner
            // exception's message and passes true, which closes the screen after the error dialog.
            // A cancelled task only hides the indicator.
            credentialManagerClient.GetFilteredCredentials(filter).ContinueWith(task =>
            {
                view.HideActivityIndicator();
                if (task.IsFaulted)
                {
                    view.ShowError(task.Exception.InnerException.Message, true);
                }
                else if (task.Status == TaskStatus.RanToCompletion)
                {
                    view.SetItems(task.Result);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());
        }
    }
}
