/*
 * Drives saving an account from a credentials screen. It can first verify the account against the
 * selected data source, then adds it through the account manager and assigns it to the credentials
 * model, with progress and localized alerts shown on the parent view. VerifyAndSaveAccount chains
 * into SaveAccount, and SaveAccount first deletes the account when an existing one is edited under
 * a new name. The two progress flags track whether this controller's spinner is up and whether the
 * user cancelled verification, so a late verification result can be ignored.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DocumentManagementLayer;
using Requests;
using System;

namespace Infragistics
{
    public class RVAccountController
    {
        private IAccountManager _accountManager;
        private SelectCredentialsForDatasource _credentialsModel;
        private CPViewBase _parentView;
        private string _contextId;
        protected bool _progressVisible;
        private bool _progressCancelled;

        public RVAccountController(string contextId, IAccountManager accountManager, SelectCredentialsForDatasource credentialsModel, CPViewBase parentView)
        {
            _contextId = contextId;
            _accountManager = accountManager;
            _credentialsModel = credentialsModel;
            _parentView = parentView;
        }

        /// <summary>
        /// Resolves the account manager from the service provider for the credentials model's data
        /// source, so credentialsModel must not be null with this constructor.
        /// </summary>
        public RVAccountController(string contextId, SelectCredentialsForDatasource credentialsModel, CPViewBase parentView)
        {
            _contextId = contextId;
            _accountManager = ServiceProvider.AccountManager(contextId, credentialsModel.Context.DataSource);
            _credentialsModel = credentialsModel;
            _parentView = parentView;
        }

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        /// <summary>
        /// Shows a saving spinner, then adds the account. When an existing account is edited under
        /// a new name, DeleteAccount runs first with the same metadata, and the add runs only if
        /// that delete succeeds.
        /// </summary>
        public void SaveAccount(AccountMetadata accountMetadata, bool editExistingAccount, string previousAccountName, ExecutionBlock onCompleted, ExecutionBlock onErrorAcepted)
        {
            RVAccountController strongMe = this;
            // Shared failure path for delete, add and model assignment: it hides progress and,
            // only when onErrorAcepted is given, shows an alert whose OK button invokes it.
            ExecutionBlock notifySaveError = delegate
            {
                HideProgress(strongMe._parentView);
                if (onErrorAcepted != null)
                {
                    string msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountSavedErrorMessage);
                    // The {0} placeholder gets the data source subtitle, or an empty string when
                    // there is no credentials model.
                    msg = NativeStringUtility.Replace(msg, "{0}", this._credentialsModel != null ? RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, this._credentialsModel.Context.DataSource) : "");
                    // Notify error saving account
                    CPPopupManager.Alert(strongMe._parentView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails),
                                    msg,
                                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null,
                                    delegate (object obj)
                                    {
                                        onErrorAcepted.Invoke();
                                    });
                }
            };

            ExecutionBlock updateAccount = delegate
            {
                this._accountManager.AddAccount(accountMetadata, delegate
                {
                    // Without a credentials model, a successful add alone counts as success.
                    if (_credentialsModel != null)
                    {
                        _credentialsModel.SetAccount(accountMetadata, delegate (object r)
                        {
                            ModelResult res = (ModelResult)r;
                            // Any status other than Success is treated as a save failure.
                            if (ModelResult.Success.Equals(res.Status))
                            {
                                HideProgress(strongMe._parentView);

                                if (onCompleted != null)
                                {
                                    onCompleted.Invoke();
                                }
                            }
                            else
                            {
                                notifySaveError.Invoke();
                            }
                        });
                    }
                    else if (onCompleted != null)
                    {
                        onCompleted.Invoke();
                    }
                }, delegate (object err)
                {
                    notifySaveError.Invoke();
                });
            };

            ProgressHelper.ShowProgress(strongMe._parentView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SavingCredentials), null, true, true);
            // A plain string comparison: editing an account renamed from A to B deletes before
            // adding, while a new account or an unchanged name goes straight to the add.
            if (editExistingAccount && accountMetadata.Name != previousAccountName)
            {
                this._accountManager.DeleteAccount(accountMetadata, updateAccount, delegate (object err)
                {
                    notifySaveError.Invoke();
                });
            }
            else
            {
                updateAccount.Invoke();
            }
        }

        /// <summary>
        /// With a credentials model, it verifies the connection under a cancellable spinner and
        /// saves only if verification passes and the user has not cancelled. Without a model, it
        /// saves directly with no verification.
        /// </summary>
        public void VerifyAndSaveAccount(AccountMetadata accountMetadata, bool editExistingAccount,
                string previousAccountName, ExecutionBlock onCompleted, ExecutionBlock onErrorAcepted)
        {
            RVAccountController strongMe = this;
            if (_credentialsModel != null)
            {
                // Reset so that a cancel from an earlier run does not suppress this run's result.
                strongMe._progressCancelled = false;
                ShowProgress(strongMe._parentView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VerifyingCredentials), delegate
                {
                    // Notify cancel
                    strongMe.ProgressCanceled(strongMe._parentView);
                });
                _credentialsModel.VerifyConnection(accountMetadata, delegate ()
                {
                    strongMe.HideProgress(strongMe._parentView);
                    // If the user cancelled, the result is ignored when it arrives, so nothing is
                    // saved.
                    if (!strongMe._progressCancelled)
                    {
                        strongMe.SaveAccount(accountMetadata, editExistingAccount, previousAccountName, onCompleted, onErrorAcepted);
                    }
                }, delegate (ReportPlusError e)
                {
                    strongMe.HideProgress(strongMe._parentView);

                    if (!strongMe._progressCancelled)
                    {
                        // Notify error saving account
                        if (onErrorAcepted != null)
                        {
                            string msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailedMessage);
                            msg = NativeStringUtility.Replace(msg, "{0}", RPDatasourceHelper.GetSubtitleForDataSource(strongMe.ContextId, _credentialsModel.Context.DataSource));

                            // Server error detail, when there is any, is appended after a blank
                            // line.
                            string errorMessage = RPUIUtility.GetErrorMessage(strongMe.ContextId, e);
                            if (errorMessage != null)
                            {
                                msg = msg + "\n\n" + errorMessage;
                            }

                            CPPopupManager.AlertRich(strongMe._parentView,
                                                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed),
                                                    msg,
                                                    null,
                                                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null,
                                                    delegate (object obj)
                                                    {
                                                        onErrorAcepted.Invoke();
                                                    });
                        }
                    }
                });

            }
            else
            {
                SaveAccount(accountMetadata, editExistingAccount, previousAccountName, onCompleted, onErrorAcepted);
            }
        }

        protected void HideProgress(CPViewBase view)
        {
            _progressVisible = false;
            ProgressHelper.HideProgress(view, true);
        }

        /// <summary>
        /// Marks the run as cancelled, so both verification callbacks skip saving and alerts.
        /// </summary>
        protected void ProgressCanceled(CPViewBase view)
        {
            _progressCancelled = true;
            HideProgress(view);
        }

        /// <summary>
        /// Hides a spinner this controller already shows before showing a new one, so only one
        /// spinner is tracked at a time.
        /// </summary>
        protected void ShowProgress(CPViewBase view, string message, ExecutionBlock cancelled)
        {
            if (_progressVisible)
            {
                HideProgress(view);
            }

            _progressVisible = true;
            ProgressHelper.ShowProgress(view, message, cancelled, true, true);
        }
    }
}
