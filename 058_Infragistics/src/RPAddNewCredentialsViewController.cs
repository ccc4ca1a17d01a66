using System;
using System.Windows.Input;

namespace Infragistics
{
    /// <summary>
    /// Primary account credential entry system used in Reveal.
    /// </summary>
    public abstract class RPAddNewCredentialsViewController : RPViewControllerBase
    {
        #region Fields

        /// <summary>
        /// The editable title holding the account name.
        /// </summary>
        protected CPEditableTitle _accountNameHeader;

        private CPIconButton _backButton;

        private CPIconLabelButton _doneButton;
        private CPIconLabelButton _deleteButton;
        private CPButtonAreaView _buttonArea;

        private CPScrollView _scrollView;

        /// <summary>
        /// The scroll view container holding all of the account fields.
        /// </summary>
        protected CPViewBase _scrollViewContainer;

        private CPLabel _credentialsMessage;
        private CPLabel _subtitle;

        /// <summary>
        /// The list of account metadata objects.
        /// </summary>
        protected CPList _accounts;

        private IAccountManager _accountManager;

        /// <summary>
        /// The account metadata which contains credential entry fields.
        /// </summary>
        protected AccountMetadata _accountMetadata;

        /// <summary>
        /// A flag to indicate wether or not an existing account is being edited.
        /// </summary>
        protected bool _editExistingAccount;

        private string _previousAccountName;

        private SelectCredentialsForDatasource _credentialsModel;

        private ExecutionBlock _onCompleted;

        private bool _managingCredentials;

        private bool _isAccountBtnEnabled;

        #endregion

        #region Methods

        /// <summary>
        /// Gets the editing guide text view screen name.
        /// </summary>
        /// <returns>The text view screen name.</returns>
        protected abstract string GetTextViewScreenName();

        /// <summary>
        /// Raises the account fields changed event.
        /// </summary>
        protected abstract void AccountFieldsChanged();

        /// <summary>
        /// Loads the account metadata with values entered in to the credential fields.
        /// </summary>
        /// <returns><c>true</c> if successfully loaded, <c>false</c> otherwise.</returns>
        protected abstract bool LoadAccountMetadata();

        /// <summary>
        /// Vertically layout all credential fields in a stack.
        /// </summary>
        /// <param name="w">The container width.</param>
        /// <param name="h">The container height.</param>
        /// <param name="top">The positon of the top of the stack.</param>
        /// <returns>The vertical offset of the center line of the stack.</returns>
        protected abstract double LayoutFields(double w, double h, double top);

        /// <summary>
        /// Initializes a new instance of the RPAddNewCredentialsViewController class.
        /// </summary>
        /// <param name="contextId">The context Id.</param>
        /// <param name="model">The model for getting credentials for a datasource.</param>
        /// <param name="accountMetadata">The account metadata.</param>
        /// <param name="accounts">The list of account metadata.</param>
        /// <param name="accountManager">The account manager.</param>
        /// <param name="editExisting">Whether or not the metadata being passed in is for an existing account.</param>
        /// <param name="managingCredentials">Whether or not this cell is being displayed in the context of a view credential metadata space.</param>
        /// <param name="onCompleted">The block to execute after completion.</param>
        public RPAddNewCredentialsViewController(string contextId, SelectCredentialsForDatasource model, AccountMetadata accountMetadata, CPList accounts, IAccountManager accountManager, bool editExisting, bool managingCredentials, ExecutionBlock onCompleted)
            : base(contextId)
        {
            // The model supplies the verification call, the storage message, the data source name
            // used in alerts and the final SetAccount and DeleteAccount calls.
            _credentialsModel = model;
            _accountManager = accountManager;
            _accounts = accounts;
            _editExistingAccount = editExisting;
            _accountMetadata = accountMetadata;
            // The name is captured only when editing, so SaveAccountInternal can tell whether the
            // user renamed the account. For a new account it stays null.
            _previousAccountName = (editExisting) ? _accountMetadata.Name : null;
            _onCompleted = onCompleted;
            // When true, the dialog is reached from a credential management space. There is no
            // back button, no delete button and no connection verification, and saving skips
            // SetAccount.
            _managingCredentials = managingCredentials;
        }

        /// <summary>
        /// Loads account subviews.
        /// </summary>
        public override void LoadSubviews()
        {
            // The base views must exist before the header, scroll view and button area are added
            // on top of them.
            base.LoadSubviews();

            this.AddRightBarButtonItem((CPInteractionView)this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), new PointExecutionBlock((double x, double y) =>
            {
                this.Close();
            })));

            // Create account name header with a editable name section.
            _accountNameHeader = new CPEditableTitle(ContextId,
                                                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Name),
                                                        "",
                                                        new ObjectBlock((object o) =>
                                                         {
                                                             // Editing the name re-runs validation, because an
                                                             // empty name disables the done button. A relayout
                                                             // follows because the header's width can change.
                                                             AccountFieldsChanged();
                                                             TriggerLayout();
                                                         }),
                                                        EMIcons.Icons().GetEditIcon(),
                                                        null,
                                                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done),
                                                         NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel),
                                                        EMIcons.Icons().GetDoneColorlessIcon());

            // Set editable title with account name field.
            _accountNameHeader.Title = _accountMetadata.Name;

            View.AddSubview(_accountNameHeader);

            UIUtility.SetAccessibilityName(_accountNameHeader, "textField_AccountEditor_AccountName");

            // Add a back button to the view.
            if (!_managingCredentials)
            {
                // The back button exists only outside the management context. LayoutSubviews
                // checks for null to decide whether to shift the header right.
                _backButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Default);
                _backButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());
                _backButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
                {
                    this.NavigateBack();
                }));

                View.AddSubview(_backButton);
            }

            // Create a scroll view to hold all of the credentials fields and put it in a single view.
            _scrollView = new CPScrollView(ContextId);
            View.AddSubview(_scrollView);

            _scrollViewContainer = new CPViewBase(ContextId);
            _scrollView.AddSubview(_scrollViewContainer);

            _subtitle = new CPLabel(ContextId);
            _subtitle.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UseCredentialsMessage));
            _subtitle.SetTextWrapping(true);
            _subtitle.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _scrollViewContainer.AddSubview(_subtitle);

            // Create the footer button area.
            _buttonArea = new CPButtonAreaView(ContextId);
            // The button area can change height, for example when buttons are added or the width
            // changes. The scroll view height depends on it, so the whole view is laid out again.
            _buttonArea.NotifySizeChangedBlock = new ExecutionBlock(() =>
            {
                TriggerLayout();
            });
            View.AddSubview(_buttonArea);

            // Create a label that explains where account credentials will be stored.
            _credentialsMessage = new CPLabel(ContextId);
            _credentialsMessage.SetText(RVCredentialsHelper.GetCredentialsStorageMessage(_credentialsModel));
            _credentialsMessage.SetTextWrapping(true);
            _credentialsMessage.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _scrollViewContainer.AddSubview(_credentialsMessage);

            // If we are editing an existing account then show "Delete" and "Use" buttons.
            if (_editExistingAccount && !_managingCredentials)
            {
                // Delete is offered only for an existing account outside the management context.
                // In the management context, the only button is the center one.
                _deleteButton = _buttonArea.AddLeftButton(null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteAccount),
                    new PointExecutionBlock((double x, double y) =>
                    {
                        AskToDeleteAccount(_accountMetadata);
                    }),
                    CPIconButtonStyle.Colored);
                _deleteButton.SetColor(CurrentTheme.ErrorColorTextOnly.Native);

                UIUtility.SetAccessibilityName(_deleteButton, "button_AccountEditor_Delete");

                _doneButton = _buttonArea.AddRightButton(null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ModifyAndUse),
                    new PointExecutionBlock((double x, double y) =>
                    {
                        UseAccountClicked();
                    }),
                    CPIconButtonStyle.Secondary);
            }
            else
            {
                // If we are creating a new account then show only a "Create" button.
                string localizedString = "";
                // In the management context the label reads Modify or Create, because nothing is
                // used afterwards. Otherwise the account is also applied to the data source, so
                // the label reads CreateAndUse.
                if (_managingCredentials)
                {
                    localizedString = _editExistingAccount ? EMLocalizationKeys.Modify : EMLocalizationKeys.Create;
                }
                else
                {
                    localizedString = EMLocalizationKeys.CreateAndUse;
                }

                _doneButton = _buttonArea.AddCenterButton(null,
                    NativeEMLocalizeUtil.Localize(localizedString),
                    new PointExecutionBlock((double x, double y) =>
                    {
                        UseAccountClicked();
                    }),
                    CPIconButtonStyle.Secondary);
            }

            // Disable the "Use" button by default.
            _doneButton.Disable();

            // Both branches assign _doneButton, so it is never null here. AccountFieldsChanged is
            // what enables it once all required fields hold text.
            UIUtility.SetAccessibilityName(_doneButton, "button_AccountEditor_Save");
        }

        #region Focus Management

        /// <summary>
        /// Called when the enter key is pressed on the password entry field.
        /// </summary>
        protected void PasswordEnterKeyPressed()
        {
            // The flag mirrors the done button state, so Enter in the password box cannot submit
            // while required fields are empty or a save is in flight.
            if (_isAccountBtnEnabled)
            {
                UseAccountClicked();
            }
        }

        /// <summary>
        /// Gets the initial focus element.
        /// </summary>
        protected override CPViewBase InitialFocusElement
        {
            get
            {
                return _accountNameHeader;
            }
        }

        #endregion

        #region Event Handlers

        /// <summary>
        /// Verifies all account information and then saves the account.
        /// </summary>
        private void UseAccountClicked()
        {
            // Existing accounts are saved without re-verifying the connection. Only new accounts
            // are tested against the data source first.
            if (_editExistingAccount)
            {
                SaveAccount();
            }
            else
            {
                VerifyAndSaveAccount();
            }
        }

        #endregion

        #region Properties

        /// <summary>
        /// Gets a value indicating whether the page has a non-standard navigation bar experience.
        /// </summary>
        protected override bool CustomNavBarExeperience
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the arrow back button is replaced by a close button.
        /// </summary>
        protected override bool HideCustomBackButton
        {
            get
            {
                return true;
            }
        }

        #endregion

        #region Accessors

        /// <summary>
        /// Called when the view has finished loading.
        /// </summary>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails);
            this.TitleIcon = EMIcons.Icons().GetWidgetIcon();
        }

        /// <summary>
        /// Called when the view will be removed from the display stack.
        /// </summary>
        public override void Unload()
        {
            base.Unload();

            // This releases the text views registered under the subclass's screen name. That name
            // must match the one used in LoadSubviews.
            CPTextViewManager.UnregisterGroup(ContextId, GetTextViewScreenName());
        }
        #endregion

        #region Back Navigation

        private void NavigateBack()
        {
            NavigationController.PopViewController(true);
        }

        /// <summary>
        /// Called when the back button is clicked.
        /// </summary>
        protected override  void BackClicked()
        {
            NavigateBack();
        }

        /// <summary>
        /// Gets a value indicating whether is causes our nav stack to pop back.
        /// </summary>
        protected override bool BackspaceCausesPop
        {
            get
            {
                return true;
            }
        }

        #endregion

        #region Save Account

        /// <summary>
        /// Verifies credentials and saves account.
        /// </summary>
        public void VerifyAndSaveAccount()
        {
            // The button is disabled before anything else so a second click or Enter cannot start
            // another save. It is re-enabled only after an error alert is dismissed.
            ToggleSaveButtonEnabled(false);
            // On failure, LoadAccountMetadata has already popped the view or shown an alert, so
            // nothing is left to do here.
            if (!LoadAccountMetadata())
            {
                return;
            }

            // In the management context there is no data source to test against, so the account is
            // stored directly.
            if (!_managingCredentials)
            {
                ProgressHelper.ShowProgress(View,
                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VerifyingCredentials),
                                            null);


                _credentialsModel.VerifyConnection(_accountMetadata, new ExecutionBlock(() =>
                {
                    ProgressHelper.HideProgress(View, false);
                    SaveAccountInternal();
                }),
                (Infragistics.ReportPlus.DataLayer.ReportPlusError error) =>
                {
                    ProgressHelper.HideProgress(View, false);
                    string msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailedMessage);

                    // Replace the name of the datasource for this account.
                    msg = NativeStringUtility.Replace(msg, "{0}", RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, _credentialsModel.Context.DataSource));

                    // If there were any additional details we want, now is a good time to append them.
                    string additionalDetails = RPUIUtility.GetErrorMessage(ContextId, error);

                    // Extra error detail is optional. When present, it is separated from the main
                    // text by a blank line.
                    if (additionalDetails != null)
                    {
                        msg = msg + "\n\n" + additionalDetails;
                    }

                    CPPopupManager.AlertRich(View,
                                             NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed),
                                             msg,
                                             null,
                                             NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                                             null,
                                             new ObjectBlock((object obj) =>
                                             {
                                                 // The save button is re-enabled only after the user
                                                 // dismisses the alert, so the form can be corrected
                                                 // and retried.
                                                 ToggleSaveButtonEnabled(true);
                                             }));
                });
            }
            else
            {
                SaveAccountInternal();
            }
        }

        /// <summary>
        /// Saves account credentials.
        /// </summary>
        public void SaveAccount()
        {
            // The button is disabled first so repeated clicks cannot queue several saves. It is
            // re-enabled only on error paths.
            ToggleSaveButtonEnabled(false);
            if (!LoadAccountMetadata())
            {
                return;
            }

            SaveAccountInternal();
        }

        private void SaveAccountInternal()
        {
            // check for existing account with same name. if one exists, we need to delete it first.
            if (_editExistingAccount && _accountMetadata.Name != _previousAccountName)
            {
                _accountManager.DeleteAccount(_accountMetadata,
                                                              new ExecutionBlock(() =>
                                                              {
                                                              }),
                                                              err =>
                                                              {
                                                              });
            }

            // AddAccount runs whether or not the delete above has finished. Its success callback
            // either applies the account to the data source or closes the view.
            _accountManager.AddAccount(_accountMetadata,
                                                   new ExecutionBlock(() =>
                                                   {
                                                        if (!_managingCredentials)
                                                        {
                                                            ProgressHelper.ShowProgress(View,
                                                                                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VerifyingCredentials),
                                                                                        null);
                                                            // Outside the management context, the stored account
                                                            // is then assigned to the data source. The dialog
                                                            // closes only when this returns Success.
                                                            _credentialsModel.SetAccount(_accountMetadata, r =>
                                                            {
                                                                ProgressHelper.HideProgress(View, false);

                                                                ModelResult mResult = (ModelResult)r;

                                                                if (ModelResult.Success.Equals(mResult.Status))
                                                                {
                                                                    // The view is popped without animation before
                                                                    // _onCompleted runs, so the resumed task starts from
                                                                    // the screen beneath this dialog.
                                                                    NavigationController.PopViewController(false);

                                                                    // If we were spawned over a device connection dialog, then what ever we were doing should now resume.
                                                                    if (_onCompleted != null )
                                                                    {
                                                                        _onCompleted();
                                                                    }
                                                                }
                                                                else
                                                                {
                                                                    // The model's own error text is preferred. The
                                                                    // generic message with the data source name is the
                                                                    // fallback only when the model returns null.
                                                                    string msg = mResult.GetMessageFromError();
                                                                    if (msg == null)
                                                                    {
                                                                        msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountSavedErrorMessage);

                                                                        // Replace the name of the datasource for this account.
                                                                        msg = NativeStringUtility.Replace(msg, "{0}", RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, _credentialsModel.Context.DataSource));
                                                                    }

                                                                    CPPopupManager.AlertRich(View,
                                                                                                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails),
                                                                                                msg,
                                                                                                null,
                                                                                                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                                                                                                null,
                                                                                                new ObjectBlock((object obj) =>
                                                                                                {
                                                                                                    ToggleSaveButtonEnabled(true);
                                                                                                }));
                                                                }
                                                            });
                                                        }
                                                        else
                                                        {
                                                            // In the management context there is no data source
                                                            // assignment, so a successful store closes the
                                                            // dialog at once.
                                                            NavigationController.PopViewController(false);

                                                            // If we were spawned over a device connection dialog, then what ever we were doing should now resume.
                                                            if (_onCompleted != null)
                                                            {
                                                                _onCompleted();
                                                            }
                                                        }
                                                   }),
                                                   err =>
                                                   {
                                                       string msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountSavedErrorMessage);

                                                       // Replace the name of the datasource for this account.
                                                       msg = NativeStringUtility.Replace(msg, "{0}", (!_managingCredentials) ? RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, _credentialsModel.Context.DataSource) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataSource));

                                                       CPPopupManager.Alert(View,
                                                           NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails),
                                                           msg,
                                                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                                                           null,
                                                           new ObjectBlock((object obj) =>
                                                           {
                                                               ToggleSaveButtonEnabled(true);
                                                           }));
                                                   });
        }
        #endregion

        #region Delete Account

        private void AskToDeleteAccount(AccountMetadata metadata)
        {
            string btnTitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete);
            // Deletion runs only after the user confirms. Cancel passes a null block, so nothing
            // happens.
            CPPopupManager.Ask(View,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteAccount), 
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSure), 
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), 
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel),
                CurrentTheme.ErrorColor.Native,
                metadata,
                new ObjectBlock((object o) => DeleteAccount(metadata)), null);
        }

        private void DeleteAccount(AccountMetadata metadata)
        {
            // Deletion goes through the credentials model. The view pops only on Success, and
            // failures leave the dialog open with no message.
            _credentialsModel.DeleteAccount(metadata, r =>
            {
                ModelResult mResult = (ModelResult)r;

                if (ModelResult.Success.Equals(mResult.Status))
                {
                    NavigationController.PopViewController(true);
                }
            });
        }
        #endregion

        /// <summary>
        /// Enables or disables the save button based on value.
        /// </summary>
        /// <param name="enabled">Whether the save button should be enabled.</param>
        protected void ToggleSaveButtonEnabled(bool enabled)
        {
            // The flag is stored before the null check, so Enter-key handling matches the
            // requested state even when the button does not exist yet.
            _isAccountBtnEnabled = enabled;
            if (_doneButton == null)
            {
                return;
            }

            // The button is toggled and relaid out only on a real state change, which avoids
            // layout passes on every keystroke.
            if (enabled && _doneButton.IsDisabled())
            {
                _doneButton.Enable();
                this.TriggerLayout();
            }
            else if (!enabled && !_doneButton.IsDisabled())
            {
                _doneButton.Disable();
                this.TriggerLayout();
            }
        }


        /// <summary>
        /// Gets the list of key commands with a HotKey attribute.
        /// </summary>
        /// <returns>A list of key commands.</returns>
        public override CPList GetSupportedKeyCommands()
        {
            CPList result = base.GetSupportedKeyCommands();

            // Return is offered as a hotkey only while the done button is enabled. This reads
            // _doneButton directly, so it relies on LoadSubviews having already run.
            if (!_doneButton.IsDisabled())
            {
                // Return key serves as a confirm button.
                result.Add(new CPKeyCommand(new CPKeyCombo("Confirm", Key.Return, false, false, false),
                                     new CPKeyboardCommandBlock((CPKeyCombo k) => UseAccountClicked())));
            }
            return result;
        }

        #endregion

        #region Layout

        /// <summary>
        /// Layout the sub views in to the given container size.
        /// </summary>
        /// <param name="w">The container width.</param>
        /// <param name="h">The container height.</param>
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            double iconSize = CurrentTheme.LargeHitSize;

            // The side padding depends on width, so the modal is inset more or less depending on
            // its size.
            double borderPadding = CurrentTheme.ResolvePaddingForModal(w);
            double centerPadding = CurrentTheme.Padding20;

            double doublePadding = CurrentTheme.Padding10;

            // Subview area width is the container width less the padding on both sides.
            double sv_Width = w - borderPadding * 2;

            double currentTop = 0;

            // The account name header is the editable title field that spans the new guide space.
            double headerLeft = borderPadding;
            double titleMargins = doublePadding;

            // A back button is only provided if we are not being reused in a connection context.
            if (_backButton != null)
            {
                double backButton = _backButton.GetCalculatedHeight();
                // The back button is centered vertically within the icon-sized header row. For
                // example, iconSize 44 with a button height 24 gives top (44-24)/2 + 10 = 20,
                // assuming Padding10 is 10.
                MeasureView(_backButton, titleMargins, ((iconSize - backButton) / 2) + doublePadding, backButton, backButton);

                // The header starts just past the back button, so the two never overlap.
                headerLeft = backButton + titleMargins + CurrentTheme.Padding5;
            }

            // Layout the account title header.
            _accountNameHeader.CalculateSize(w - headerLeft - borderPadding);
            MeasureView(_accountNameHeader, headerLeft, doublePadding, _accountNameHeader.GetCalculatedWidth(), iconSize);
            // Only the header row is counted here. Everything below it is positioned relative to
            // the scroll container, starting at 0.
            currentTop += doublePadding + iconSize;

            // Calculate height of subtitle, then move down by some padding.
            _subtitle.CalculateSizeToFit();
            _scrollViewContainer.MeasureView(_subtitle, 0, 0, _subtitle.GetCalculatedWidth(), _subtitle.GetCalculatedHeight());
            double subtitleBottom = _subtitle.GetCalculatedHeight() + centerPadding;

            // Vertcally layout all credential fields.
            subtitleBottom = LayoutFields(w, h, subtitleBottom);

            subtitleBottom += centerPadding;

            // Layout the credentials message at the end so it goes at the bottom of the container.
            _credentialsMessage.CalculateSizeToFit(sv_Width);
            double credMsgHeight = _credentialsMessage.GetCalculatedHeight();
            _scrollViewContainer.MeasureView(_credentialsMessage, 0, subtitleBottom, _credentialsMessage.GetCalculatedWidth(), credMsgHeight);
            subtitleBottom += credMsgHeight;

            // Calculate the height of the footer button panel.
            double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);

            // The scroll view height is the space between the header and the button area.
            double sv_Height = h - currentTop - buttonAreaHeight;
            View.MeasureView(_scrollView, borderPadding, currentTop, sv_Width, sv_Height);
            // The content height is at least the viewport height, so short content still fills the
            // scroll view. Taller content becomes scrollable.
            _scrollView.SetContentSize(sv_Width, Math.Max(sv_Height, subtitleBottom));

            // Layout the button area at the bottom of the view.
            View.MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);
        }
        #endregion
    }
}
