/*
 * Runs the add-visualization flow from data source to data source item. RouteToDataSourceSelector
 * opens a selector view in a tall modal dialog and stores both the view and the popup id. Every
 * later step pushes or pops views on that view's navigation controller: the provider editor, the
 * credentials selector, and the OAuth or user/password credential entry. When an item is finally
 * chosen, DataSourceItemSelected closes the dialog and passes the result to the callback given at
 * construction. RouteToDataSourceSelector must run first, because the other routes read the fields
 * it sets.
 */
using System;
using System.Threading.Tasks;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Reveal.Desktop;

namespace Infragistics
{
    public class AddVisualizationRoutingHelper : IDataSourceSelectorRouting
    {
        private readonly string _contextId;
        private readonly UIServiceLocator _serviceLocator;
        private readonly bool _canAddDataSources;
        private readonly IDataClientFactory _dataClientFactory;
        /// <summary>
        /// Receives the final SelectedDataSourceItemInfo once the dialog has been closed.
        /// </summary>
        private readonly Action<SelectedDataSourceItemInfo> _callback;
        /// <summary>
        /// The view the modal dialog is shown relative to.
        /// </summary>
        private readonly CPViewBase _initialView;

        /// <summary>
        /// Set by RouteToDataSourceSelector and read by DataSourceItemSelected to close the dialog.
        /// </summary>
        private string _addWidgetPopupId;
        /// <summary>
        /// The selector view whose NavigationController hosts every pushed step. It is null until
        /// RouteToDataSourceSelector has run.
        /// </summary>
        private CPViewController _fromView;

        public AddVisualizationRoutingHelper(string contextId, UIServiceLocator serviceLocator, bool canAddDataSources, 
            IDataClientFactory dataClientFactory, Action<SelectedDataSourceItemInfo> callback, CPViewBase initialView)
        {
            _contextId = contextId;
            _serviceLocator = serviceLocator;
            _canAddDataSources = canAddDataSources;
            _dataClientFactory = dataClientFactory;
            _callback = callback;
            _initialView = initialView;
        }

        public void RouteToDataSourceSelector()
        {
            var dataSourceSelectorView = new DataSourceSelectorView(_contextId);
            _fromView = dataSourceSelectorView;
            // Wires three exits. Picking an item finishes the flow. Picking a provider type opens
            // the editor. Picking an existing data source goes on to item selection.
            var presenter = new DataSourceSelectorPresenter(dataSourceSelectorView, _canAddDataSources, _serviceLocator,
                dsi => { DataSourceItemSelected(dsi); },
                providerType => { RouteProviderTypeSelected(providerType);  },
                ds => { DataSourceSelected(ds); });
            _addWidgetPopupId = CPPopupManager.ShowTallScreenModalDialog(_initialView, dataSourceSelectorView, true);
        }

        /// <summary>
        /// Pushes an editor for the chosen provider. A saved data source is turned into a
        /// DataSourceInfo and carried on to item selection, and credential requests open the
        /// credentials selector.
        /// </summary>
        private void RouteProviderTypeSelected(string providerKey)
        {
            DataSourceEditorView dataSourceEditorView = new DataSourceEditorView(_contextId);

            DataSourceEditorPresenter presenter = new DataSourceEditorPresenter(providerKey, dataSourceEditorView,
                _serviceLocator, ds => { DataSourceSelected(ds.CreateDataSourceInfo()); }, 
                (ProviderMetadata providerMetadata, Action<LabelIdentifierPair> callback) => {RouteToCredentialsSelector(providerMetadata, callback);});

            _fromView.NavigationController.PushViewController(dataSourceEditorView, true);
        }

        /// <summary>
        /// Hands off to item selection inside the same dialog, using the selector view as the
        /// relative view and its navigation stack. The selected item comes back through
        /// DataSourceItemSelected.
        /// </summary>
        private void DataSourceSelected(DataSourceInfo dataSourceInfo)
        {
            SetupDataSourceItemRoutingHelper.RouteToDataSourceItemSelector(dataSourceInfo, _fromView.View, _fromView.NavigationController,
                _contextId, _dataClientFactory, result => {DataSourceItemSelected(result);});
        }

        /// <summary>
        /// The dialog is closed before the callback runs, so the caller continues with the popup
        /// already dismissed.
        /// </summary>
        private void DataSourceItemSelected(SelectedDataSourceItemInfo result)
        {
            CPPopupManager.Manager(_contextId).ClosePopup(_addWidgetPopupId, true);
            _callback(result);
        }

        /// <summary>
        /// Pushes the credentials selector. Whether credentials are picked or newly added, one view
        /// is popped before the editor's callback receives them.
        /// </summary>
        private void RouteToCredentialsSelector(ProviderMetadata providerMetadata, Action<LabelIdentifierPair> callback)
        {
            var credentialsSelectorView = new CredentialsSelectorView(_contextId);

            // The OAuth path pushes no view above the selector, so this pop removes the
            // credentials selector itself.
            Action<LabelIdentifierPair> addNewCallback = credentials =>
            {
                _fromView.NavigationController.PopViewController(true);
                callback(credentials);
            };
            CredentialsSelectorPresenter presenter = new CredentialsSelectorPresenter(providerMetadata,
                () => { RouteToAddOAuthCredentials(_fromView, providerMetadata.ProviderType, addNewCallback); },
                () => { RouteToAddUserPasswordCredentials(addNewCallback); },
                credentials =>
                {
                    _fromView.NavigationController.PopViewController(true);
                    callback(credentials);
                }, credentialsSelectorView, _serviceLocator);

            _fromView.NavigationController.PushViewController(credentialsSelectorView, true);
        }

        /// <summary>
        /// Shows a progress overlay on the navigation controller's view, then asks the registered
        /// IOAuthenticatorHandler for a credentials id. On success it looks up the full credential
        /// before hiding progress and calling back; on a fault it hides progress and shows the
        /// error.
        /// </summary>
        private void RouteToAddOAuthCredentials(CPViewController fromView, string providerKey, Action<LabelIdentifierPair> callback)
        {
            var authenticator = (IOAuthenticatorHandler) _serviceLocator.GetService(typeof(IOAuthenticatorHandler));
            TaskHandle th = new TaskHandle();
            CPViewBase progressParentView = fromView.NavigationController.View;
            // The cancel action of the progress overlay cancels th and hides the overlay.
            ProgressHelper.ShowProgress(progressParentView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GenericOAuthWaitingSigninPopup),
                () =>
                {
                    th.Cancel();
                    ProgressHelper.HideProgress(progressParentView, true);
                }, true, true);
            // The continuation is scheduled on the synchronization context current at call time,
            // so the view work below runs there.
            authenticator.OAuthenticate(providerKey)
                .ContinueWith(createCredTask =>
                {
                    if (createCredTask.Status == TaskStatus.RanToCompletion)
                    {
                        string credentialsId = createCredTask.Result;
                        var getCredentialsTask = ((ICredentialManagerClient)_serviceLocator.GetService(typeof(ICredentialManagerClient)))
                            .GetCredential(credentialsId);
                        // Progress is hidden only after the credential lookup completes, not when
                        // authentication alone finishes.
                        getCredentialsTask.Then(res =>
                        {
                            ProgressHelper.HideProgress(progressParentView, true);
                            callback(res);
                        }, TaskScheduler.FromCurrentSynchronizationContext());
                    }
                    else if (createCredTask.Status == TaskStatus.Faulted)
                    {
                        // Task.Exception is an AggregateException, so the inner exception carries
                        // the message shown to the user.
                        Exception error = createCredTask.Exception.InnerException;
                        ProgressHelper.HideProgress(progressParentView, true);
                        // Shows an error dialog with a single Ok button, coloured with the theme's
                        // error colour; its result callback does nothing.
                        CPPopupManager.AskRich(fromView.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), 
                            error.Message, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                            null, fromView.CurrentTheme.ErrorColor.Native, null, obj => {}, null);
                    }
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        private void RouteToAddUserPasswordCredentials(Action<LabelIdentifierPair> callback)
        {
            UserPasswordCredentialsEditorView userPasswordCredentialsEditorView = new UserPasswordCredentialsEditorView(_contextId);
            // The presenter gets callback, so a saved credential goes through addNewCallback's pop
            // and forward.
            new UserPasswordCredentialsPresenter(userPasswordCredentialsEditorView, null, _serviceLocator, callback);
            _fromView.NavigationController.PushViewController(userPasswordCredentialsEditorView, true);
        }
    }
}
