using System.Windows;

namespace Infragistics
{

    /// <summary>
    /// A view showing a text view with a label to the left of it.
    /// </summary>
    public class CPLabelTextView : CPInteractionView, DynamicFocusableContainer
    {
        #region Fields

        /// <summary>
        /// The constructor always creates every field, so layout and text access never see null.
        /// </summary>
        CPLabel             _label;

        PathIconView        _requiredLabel;

        /// <summary>
        /// Gets the interior textview.
        /// </summary>
        public CPTextView TextView;

        /// <summary>
        /// Gets the interior password textview.
        /// </summary>
        public CPPasswordBox PasswordTextView; 

        /// <summary>
        /// These flags are fixed at construction. They decide which of the two text boxes is shown,
        /// focused and read.
        /// </summary>
        private bool        _isRequiredField;
        private bool        _isPassword;
        #endregion

        #region Methods

        /// <summary>
        /// Initilizes a new instance of the CPLabelTextView class.
        /// </summary>
        /// <param name="contextId">The context id.</param>
        /// <param name="label">The label to set.</param>
        /// <param name="text">The default text.</param>
        /// <param name="isRequired">Whether or not this field is required.</param>
        /// <param name="isPassword">Whether or not this field is password entry (key input is masked).</param>
        public CPLabelTextView(string contextId, string label, string text, bool isRequired, bool isPassword)
            : base(contextId)
        {
            _isRequiredField = isRequired;
            _isPassword = isPassword;

            this.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            // Label first
            _label = new CPLabel(base.ContextId);
            _label.SetText(label);
            _label.SetFont(this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
            AddSubview(_label);

            // Red dot for required fields.
            _requiredLabel = new PathIconView(base.ContextId);
            _requiredLabel.OutlineOnly = false;
            _requiredLabel.SetIcon(UIPathIcons.Icons().GetFilledCircleIcon());
            _requiredLabel.IconColor = CurrentTheme.ErrorColorTextOnly.Native;


            this.AddSubview(_requiredLabel);

            // The right hand textview
            TextView = new CPTextView(base.ContextId);
            TextView.ParentContainerId = GetContainerId();
            TextView.TextBoxPadding = 0;
            TextView.SetText(text);
            TextView.SetTextColor(CurrentTheme.ForegroundColor.Native);
            TextView.TurnOffAutoCapitalization();
            TextView.SetTextAlignment(TextAlignment.Right);
            TextView.SetFont(CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
            this.AddSubview(TextView);

            // The right hand password textview
            PasswordTextView = new CPPasswordBox(base.ContextId);
            PasswordTextView.ParentContainerId = GetContainerId();
            PasswordTextView.TextBoxPadding = 0;
            // The initial text goes into both boxes. GetText reads only the one matching
            // _isPassword.
            PasswordTextView.SetText(text);
            PasswordTextView.SetTextColor(CurrentTheme.ForegroundColor.Native);
            PasswordTextView.TurnOffAutoCapitalization();
            PasswordTextView.SetTextAlignment(TextAlignment.Right);
            PasswordTextView.SetFont(CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
            this.AddSubview(PasswordTextView);
        }

        /// <summary>
        /// Focus goes to the visible box and all its text is selected, so typing replaces the
        /// existing value.
        /// </summary>
        private void ViewGotFocus()
        {
            if (_isPassword)
            {
                PasswordTextView.SetFocus();
                PasswordTextView.SelectAllText();
            }
            else
            {
                TextView.SetFocus();
                TextView.SelectAllText();
            }
        }

        #region DynamicFocusableContainer Members

        /// <summary>
        /// Called when the entry box gets focus. Focus the embedded box.
        /// </summary>
        public void ContainerGotForwardFocus()
        {
            ViewGotFocus();
        }

        /// <summary>
        /// Called when the entry box gets focus. Focus the embedded box.
        /// </summary>
        public void ContainerGotBackwardFocus()
        {
            ViewGotFocus();
        }

        /// <summary>
        /// Indicates whether or not the container has at least one focusable element.
        /// </summary>
        /// <returns><c>true</c> if this object is focusable; Otherwise, <c>false</c>.</returns>
        public bool ContainerHasFocusableElements()
        {
            return true;
        }
        #endregion
        /// <summary>
        /// Called when the element loses focus.
        /// </summary>
        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
        }

        /// <summary>
        /// Called when the element got its focus from a manual focus call. If this is not cancelled it will result in double events
        /// </summary>
        /// <param name="element">The element that got focus.</param>
        public void ElementInContainerGotManualFocus(CPViewBase element)
        {
            // Handling manual focus here, as well as forward and backward focus, makes every route
            // select the visible box the same way.
            ViewGotFocus();
        }

        /// <summary>
        /// Sets the size of this view.
        /// </summary>
        /// <param name="w">The width to set.</param>
        /// <param name="h">The height to set.</param>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            _label.CalculateSizeToFit();

            double lw = _label.GetCalculatedWidth();
            double lh = _label.GetCalculatedHeight();
            double padding = CurrentTheme.Padding10;
            double leftPadding = CurrentTheme.Padding20;

            // Layout the label.
            MeasureView(_label, leftPadding, h / 2 - lh / 2, lw, lh, CurrentTheme.RestOpacity);

            // Calculate the left justification of the textview.
            double textViewLeft = (lw + leftPadding + padding / 2);

            // Hide and show required field.
            _requiredLabel.IsHidden = true;
            if (_isRequiredField)
            {
                _requiredLabel.IsHidden = false;
                _requiredLabel.CalculateSizeToFit();

                // The dot is a fixed 5-unit square scaled to display density and centered
                // vertically. The text then shifts right by the dot size plus padding.
                double size = NativeUIUtility.Utility().Densify(5);
                MeasureView(_requiredLabel, textViewLeft, (h - size) / 2, size, size);

                // Modify left justification of the textview.
                textViewLeft +=( size + padding);
            }
                        
            // Layout the right hand textview.
            // Toggle text box vivisibility.
            if (_isPassword)
            {
                TextView.IsHidden = true;
                PasswordTextView.IsHidden = false;
                // The text box fills the remaining width minus a right margin equal to the left
                // padding, and takes the full row height.
                MeasureView(PasswordTextView, textViewLeft, 0, w - textViewLeft - leftPadding, h);
            }
            else
            {
                TextView.IsHidden = false;
                PasswordTextView.IsHidden = true;
                MeasureView(TextView, textViewLeft, 0, w - textViewLeft - leftPadding, h);
            }
        }

        /// <summary>
        /// Registers a text change event handler.
        /// </summary>
        /// <param name="textChanged">The block to execute when the text changes.</param>
        public void RegisterTextChanged(ExecutionBlock textChanged)
        {
            // The handler is registered on both boxes, so change events fire whichever one is in
            // use.
            TextView.RegisterTextChanged(textChanged);
            PasswordTextView.RegisterTextChanged(textChanged);
        }

        /// <summary>
        /// Gets the text in the interior view.
        /// </summary>
        /// <returns>The trimmed text.</returns>
        public string GetText()
        {
            string text = null;
            if (_isPassword)
            {
                text = PasswordTextView.GetText();
            }
            else
            {
                text = TextView.GetText();
            }

            // The value is trimmed, so whitespace-only input reads as empty. Null is passed
            // through unchanged.
            if (text != null)
            {
                text = NativeStringUtility.Trim(text);
            }

            return text;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets a hardcoded QA name for this element.
        /// </summary>
        public override string AccessibilityName
        {
            get
            {
                return base.AccessibilityName;
            }
            set
            {
                // The test name goes on the visible inner box with a "_text" suffix. The container
                // keeps a validated form of the same name.
                if (_isPassword)
                {
                    UIUtility.SetAccessibilityName(PasswordTextView, value, "_text");
                }
                else
                {
                    UIUtility.SetAccessibilityName(TextView, value, "_text");
                }
                base.AccessibilityName = UIUtility.GetValidAccessibilityName(value);
            }
        }
        #endregion
    }

    /// <summary>
    /// Credential entry used for accounts that don't have credentials already stored for us. Used generally for web services.
    /// </summary>
    public class RPAddNewGenericCredentialsViewController : RPAddNewCredentialsViewController
    {
                        #region Fields

        private CPLabelTextView _accountDomainView;
        private CPLabelTextView _accountUsernameView;
        private CPLabelTextView _accountPasswordView;

        #endregion

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the RPAddNewGenericCredentialsViewController class.
        /// </summary>
        /// <param name="contextId">The context ID.</param>
        /// <param name="model">The credentials model for selecting credentials for a datasource.</param>
        /// <param name="account">The account metadata.</param>
        /// <param name="accounts">The list of account metadata.</param>
        /// <param name="accountManager">The account manager.</param>
        /// <param name="editExisting">Whether or not the account metadata being passed in is for an existing account.</param>
        /// <param name="managingCredentials">Whether or not this cell is being displayed in the context of a view credential metadata space.</param>
        /// <param name="onCompleted">The block to execute after completion.</param>
        public RPAddNewGenericCredentialsViewController(string contextId, SelectCredentialsForDatasource model, GenericAccountMetadata account, CPList accounts, IAccountManager accountManager,bool editExisting, bool managingCredentials, ExecutionBlock onCompleted)
            : base(contextId, model, account, accounts, accountManager, editExisting, managingCredentials, onCompleted)
        {
        }

        /// <summary>
        /// Gets the editing guide text view screen name.
        /// </summary>
        /// <returns>The text view screen name.</returns>
        protected override string GetTextViewScreenName()
        {
            return "RPAddNewGenericScreen";
        }

        #endregion

        #region Account Editing

        /// <summary>
        /// Loads all account subviews.
        /// </summary>
        public override void LoadSubviews()
        {
            base.LoadSubviews();

            // This cast throws if the base was given non-generic metadata. The constructor only
            // accepts GenericAccountMetadata.
            GenericAccountMetadata genAccountMetadata = (GenericAccountMetadata)_accountMetadata;

            string domain = null;
            string username = null;
            string password = null;

            // Populate the account fields with existing account metadata, if availible. If no metadata is provided, then we are not modify an existing metadata.
            if (_accountMetadata != null)
            {
                if (!_editExistingAccount)
                {
                    // Generate a new account name if the default is already in use.
                    _accountMetadata.Name = RVCredentialsHelper.ValidateName(_accountMetadata.Name, _accounts);
                    _accountNameHeader.Title = _accountMetadata.Name;
                }
                else
                {
                    string name = _accountMetadata.Name;
                }

                domain = genAccountMetadata.Domain;
                username = genAccountMetadata.Username;
                password = genAccountMetadata.Password;
            }

            // Account domain field
            _accountDomainView = new CPLabelTextView(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Domain), domain, false, false);
            // Every field change re-runs validation, which toggles the done button.
            _accountDomainView.RegisterTextChanged(new ExecutionBlock(() =>
            {
                AccountFieldsChanged();
            }));
            CPTextViewManager.Register(_accountDomainView.TextView, GetTextViewScreenName());
            UIUtility.SetAccessibilityName(_accountDomainView, "textField_AccountEditor_Domain");

            _scrollViewContainer.AddSubview(_accountDomainView);

            // Account username field
            _accountUsernameView = new CPLabelTextView(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Username), username, true, false);
            _accountUsernameView.RegisterTextChanged(new ExecutionBlock(() =>
            {
                AccountFieldsChanged();
            }));
            CPTextViewManager.Register(_accountUsernameView.TextView, GetTextViewScreenName());
            UIUtility.SetAccessibilityName(_accountUsernameView, "textField_AccountEditor_UserName");

            _scrollViewContainer.AddSubview(_accountUsernameView);

            // Accoutn password field
            _accountPasswordView = new CPLabelTextView(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Password), password, true, true);
            _accountPasswordView.RegisterTextChanged(new ExecutionBlock(() =>
            {
                AccountFieldsChanged();
            }));
            // The password box is the one registered, because for this field it is the visible box
            // that takes input.
            CPTextViewManager.Register(_accountPasswordView.PasswordTextView, GetTextViewScreenName());
            // Enter in the password field submits, but only while the done button is enabled.
            _accountPasswordView.PasswordTextView.RegisterEnterKeyPressed(new ExecutionBlock(() =>
            {
                PasswordEnterKeyPressed();
            }));
            UIUtility.SetAccessibilityName(_accountPasswordView, "textField_AccountEditor_Password");

            _scrollViewContainer.AddSubview(_accountPasswordView);
        }
        /// <summary>
        /// Raises the account fields changed event.
        /// </summary>
        protected override void AccountFieldsChanged()
        {
            // Check for valid account input 
            bool saveEnabled = true;
            string accountNameTitle = _accountNameHeader.Title;
            string username = _accountUsernameView.GetText();
            string password = _accountPasswordView.GetText();
            // Name, username and password are all required and must be non-empty. Domain is
            // optional. Fields are trimmed, so whitespace counts as empty.
            if (accountNameTitle == null || accountNameTitle == "" ||
                username == null || username == "" ||
                password == null || password == "")
            {
                saveEnabled = false;
            }

            if (saveEnabled)
            {
                ToggleSaveButtonEnabled(true);
            }
            else
            {
                ToggleSaveButtonEnabled(false);
            }
        }

        /// <summary>
        /// Loads the account metadata with values entered in to the credential fields.
        /// </summary>
        /// <returns><c>true</c> if successfully loaded, <c>false</c> otherwise.</returns>
        protected override bool LoadAccountMetadata()
        {
            // Get the user entered account metadata from fields and store back in object
            GenericAccountMetadata genAccountMetadata = (GenericAccountMetadata)_accountMetadata;
            // Entered values are written back into the shared metadata object before validation,
            // so it holds them even if validation then fails.
            _accountMetadata.Name = _accountNameHeader.Title;
            genAccountMetadata.Domain = _accountDomainView.GetText();
            genAccountMetadata.Username = _accountUsernameView.GetText();
            genAccountMetadata.Password = _accountPasswordView.GetText();

            if (_accountMetadata.Name == null || _accountMetadata.Name == "" ||
                genAccountMetadata.Username == null || genAccountMetadata.Username == "" ||
                genAccountMetadata.Password == null || genAccountMetadata.Password == "")
            {
                // If a required value is empty, the view closes with no message. The button is
                // already disabled here, so this path is normally unreachable.
                NavigationController.PopViewController(true);
                return false;
            }

            // Ensure that new credentials do not use the same name as existing credentials
            for (int i = 0; i < _accounts.Count; i++)
            {
                AccountMetadata account = (AccountMetadata)_accounts[i];
                // Matching Ids are skipped, so an account can keep its own name. The name
                // comparison is exact and case-sensitive.
                if (account.Id != _accountMetadata.Id && _accountMetadata.Name.Equals(account.Name))
                {
                    CPPopupManager.AlertRich(View,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountNameIsNotUnique),
                        null,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                        null,
                        new ObjectBlock((object obj) =>
                        {
                            // After the duplicate-name alert, the button is re-enabled so the user
                            // can rename the account and retry.
                            ToggleSaveButtonEnabled(true);
                        }));
                    return false;
                }
            }

            return true;
        }

        #endregion

        #region Layout

        /// <summary>
        /// Vertically layout all credential fields in a stack.
        /// </summary>
        /// <param name="w">The container width.</param>
        /// <param name="h">The container height.</param>
        /// <param name="top">The positon of the top of the stack.</param>
        /// <returns>The vertical offset of the center line of the stack.</returns>
        protected override double LayoutFields(double w, double h, double top)
        {
            double padding = CurrentTheme.ResolvePaddingForModal(w);
            double guideHeight = CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide).Height;
            // The fields are separated by a 2-unit gap scaled to display density.
            double centerPadding = NativeUIUtility.Utility().Densify(2);
            
            double subViewWidth = w - padding * 2;

            _scrollViewContainer.MeasureView(_accountDomainView, 0, top, subViewWidth, guideHeight);
            top += guideHeight + centerPadding;

            _scrollViewContainer.MeasureView(_accountUsernameView, 0, top, subViewWidth, guideHeight);
            top += guideHeight + centerPadding;

            _scrollViewContainer.MeasureView(_accountPasswordView, 0, top, subViewWidth, guideHeight);

            // This returns the bottom of the third field. For example, with top 50, field height
            // 44 and gap 2, it returns 50 + 3·44 + 2·2 = 186.
            return top += guideHeight;
        }

        #endregion
    }
}
