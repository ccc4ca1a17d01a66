namespace Infragistics
{
    using Infragistics.DataLoader;
    using System;

    /// <summary>
    /// This is the base class for view controllers that create/edit account metadatas.
    /// Subclasses should implement GetAccountTypes()
    /// And also call UpdateGrid() when needed.
    /// </summary>
    public abstract class RVCredentialViewController : RPViewControllerBase
    {
        private static ILogger logger = LoggerFactory.Instance.GetLogger("RVCredentialViewController");

        /// <summary>
        /// Invoked with the saved metadata only after the view has closed, from both the OAuth and
        /// the non-OAuth save paths.
        /// </summary>
        private ObjectBlock              _successBlock;
        /// <summary>
        /// Null when adding a new account. Its AccountType decides which fields the grid shows.
        /// `LoadAccountMetadata` replaces it with a newly built instance on every Done, so
        /// afterwards it no longer refers to the object passed to the constructor.
        /// </summary>
        private AccountMetadata          _accountMetadata;
        /// <summary>
        /// Created in `LoadSubviews`. `UpdateGrid`, `RefreshData` and `LayoutSubviews` assume it
        /// already exists.
        /// </summary>
        private CPGridView               _grid;
        /// <summary>
        /// Data source holding the row list from `ResolveGridItems`. It is replaced wholesale by
        /// `UpdateGrid`.
        /// </summary>
        private RPEditorSettingsDSH      _dsh;
        /// <summary>
        /// Add/Edit button. Its disabled state is what the Enter-key handlers check before
        /// submitting.
        /// </summary>
        private CPIconLabelButton        _doneButton;
        private CPButtonAreaView         _buttonArea;
        /// <summary>
        /// Existing accounts. `SetupAlias` uses them for the default name, and the uniqueness loop
        /// in `LoadAccountMetadata` compares against them.
        /// </summary>
        private CPList                   _accounts;
        /// <summary>
        /// Fixed at construction from whether metadata was passed. It selects the Edit or Add
        /// labels and decides whether the Id and name are carried over on save.
        /// </summary>
        private bool                     _editExistingAccount;
        private IAccountManager          _accountManager;
        /// <summary>
        /// Passed both to the storage-message helper and to every `RVAccountController` that saves
        /// the account.
        /// </summary>
        private SelectCredentialsForDatasource _credentialsModel;
        /// <summary>
        /// Must be created (in `LoadSubviews`) before `ResolveGridItems` runs, because OAuth grids
        /// insert it as their first field row.
        /// </summary>
        private RVOAuthRedirectUrlInfoContentView _redirectUrlCell;
        private RVEditorSettingsMessageContentView _credentialsMessage;
        /// <summary>
        /// The existing name when editing, otherwise the caller's default. `SetupAlias` turns it
        /// into the alias cell's initial value.
        /// </summary>
        private string                   _defaultName;        
        /// <summary>
        /// The OAuth fields below are written by the grid's update blocks, read back by the setup
        /// blocks, checked by `VerifyOAuthRequiredFields`, and copied into new metadata by
        /// `LoadAccountMetadata`. Two-legged OAuth reuses only the client id and client secret.
        /// </summary>
        private string                   _clientId;             // oauth value - user input
        private string                   _clientSecret;         // oauth value - user input
        private string                   _authenticateUrl;      // oauth value - user input
        private string                   _tokenUrl;             // oauth value - user input
        private string                   _logoutUrl;            // oauth value - user input
        private string                   _scope;                // oauth value - user input
        private string                   _resource;             // oauth value - user input
        private string                   _additionalParameters; // oauth value - user input
        /// <summary>
        /// Name at construction when editing, null otherwise. `LoadAccountMetadata` skips the
        /// uniqueness check when the alias still equals it, and it is passed on to
        /// `RVAccountController`.
        /// </summary>
        private string                   _previousAccountName;
        /// <summary>
        /// The AWS key values are filled from stored metadata by the setup blocks and overwritten
        /// by the user's edits.
        /// </summary>
        private string                   _secretKeyValue;       // Aws value - user input
        private string                   _accessKeyValue;       // Aws value - user input

        // generic account values
        protected string _userNameValue;            // user input
        /// <summary>
        /// `SetupPassword` copies the stored password here without putting it into the cell, so an
        /// untouched password field still counts as filled for `GenericAccountFieldsChanged`.
        /// </summary>
        protected string _passwordValue;            // user input
        /// <summary>
        /// The account name. Every shape's required-field check demands it, and
        /// `LoadAccountMetadata` uses it as the Name.
        /// </summary>
        protected string _aliasValue;               // user input

        /// <summary>
        /// Called on every `ResolveGridItems` run. The list is shown in the credential-type popup,
        /// and that row appears only when the list has more than one entry.
        /// </summary>
        protected abstract CPList GetAccountTypes();

        /// <summary>
        /// Constructor
        /// </summary>
        public RVCredentialViewController(string contextId, SelectCredentialsForDatasource credentialsModel, AccountMetadata accountMetadata, string defaultName, CPList accounts, IAccountManager accountManager, ObjectBlock successBlock) : base(contextId)
        {
            _successBlock   = successBlock;
            _accounts       = accounts;
            _accountManager = accountManager;
            _credentialsModel = credentialsModel;
            _accountMetadata        = accountMetadata;
            // Editing is inferred purely from non-null metadata, so a caller cannot open an edit
            // screen without metadata.
            _editExistingAccount    = _accountMetadata != null;
            _defaultName            = _editExistingAccount ? _accountMetadata.Name : defaultName;
            _previousAccountName    = null;

            // Only the OAuth shapes are copied into fields here. AWS and generic values are read
            // from the metadata later by their setup blocks when the grid builds its cells.
            if (_accountMetadata != null)
            {
                _previousAccountName = _accountMetadata.Name;

                // Full OAuth metadata supplies all eight fields. The two-legged branch below
                // supplies only client id and secret.
                if (_accountMetadata is OAuthAccountMetadata)
                {
                    OAuthAccountMetadata metadata = _accountMetadata as OAuthAccountMetadata;
                    _clientId = metadata.ClientId;
                    _clientSecret = metadata.ClientSecret;
                    _authenticateUrl = metadata.AuthenticateUrl;
                    _tokenUrl = metadata.TokenUrl;
                    _logoutUrl = metadata.LogoutUrl;
                    _scope = metadata.Scope;
                    _resource = metadata.Resource;
                    _additionalParameters = metadata.AdditionalParameters;
                }
                else if (_accountMetadata is TwoLeggedOAuthAccountMetadata)
                {
                    TwoLeggedOAuthAccountMetadata metadata = _accountMetadata as TwoLeggedOAuthAccountMetadata;
                    _clientId = metadata.ClientId;
                    _clientSecret = metadata.ClientSecret;
                }
            }
        }

        /// <summary>
        /// Apply OAuth method presets to the 'Authenticate Url' and 'Token Url' fields.
        /// </summary>
        /// <param name="authenticateUrl">The Authenticate Url preset.</param>
        /// <param name="tokenUrl">The Token Url preset.</param>
        public void LoadOAuthPredefinedValues(string authenticateUrl, string tokenUrl)
        {
            // Overwrites the two URL fields. The grid shows them only once setup blocks run again
            // (for example via `UpdateGrid`), and the Done button state is not re-evaluated here.
            _authenticateUrl = authenticateUrl;
            _tokenUrl = tokenUrl;
        }
        
        protected override bool HasTitleIcon
        {
            get
            {
                return false;
            }
        }

        protected override bool CustomNavBarExeperience
        {
            get { return true; }
        }

        /// <summary>
        /// Returns false for null metadata, so a new account with no metadata falls through to the
        /// generic fields unless a subclass overrides these checks.
        /// </summary>
        protected virtual bool IsOAuthAccount()
        {
            return _accountMetadata != null && _accountMetadata.AccountType == AccountType.OAuth;
        }

        protected virtual bool IsAwsAccount()
        {
            return _accountMetadata != null && _accountMetadata.AccountType == AccountType.Aws;
        }

        protected virtual bool IsTwoLeggedOAuthAccount()
        {
            return _accountMetadata != null && _accountMetadata.AccountType == AccountType.TwoLeggedOAuth;
        }

        /// <summary>
        /// Returns a list of objects based on the user selection.
        /// </summary>
        /// <returns></returns>
        protected CPList ResolveGridItems()
        {
            // Rows are built in a fixed order: optional type chooser, then the shape-specific
            // fields, a spacer, the alias row, and finally the storage message. Each property row
            // gets two blocks: the first runs when the user changes the value, the second fills
            // the row's display from the current fields.
            CPList result = new CPList();
            // Shared blank key for content cells and OAuth rows whose label is passed as an
            // already-localized title instead.
            string blankCellKey = "";

            CPList accountTypes = GetAccountTypes();

            // allow user to select between non-oauth/oauth, when there are options to select from.
            if (accountTypes.Count > 1)
            {
                // Tapping opens a popup listing `accountTypes`. The row's text only distinguishes
                // OAuth from generic, so AWS and two-legged accounts display the generic label.
                RPEditorSettingsInfo accountType = RPEditorSettingsInfo.CreateProperty(Infragistics.EMLocalizationKeys.CredentialType, "", RPEditorSettingsDisplayValueType.String,
                    new ObjectBlock(i => {
                        ((RPEditorSettingsBaseCell)(i)).ShowCellPopup(accountTypes);
                    })
                    , new ObjectBlock(i => {
                        ((RPEditorSettingsInfo)(i)).DisplayString = NativeEMLocalizeUtil.Localize(this.IsOAuthAccount() ? EMLocalizationKeys.OAuthCredential : EMLocalizationKeys.GenericCredential);
                    }));

                result.Add(accountType);
            }

            // OAuth accounts show the redirect url info followed by the OAuth fields.
            if (this.IsOAuthAccount())
            {
                // Redirect URL info is shown before the fields, using the content view built in
                // `LoadSubviews`.
                result.Add(RPEditorSettingsInfo.CreateContent(blankCellKey, _redirectUrlCell));

                // Authenticate URL, token URL and client id are flagged `IsRequired`, matching the
                // fields `VerifyOAuthRequiredFields` insists on. Each update block stores the
                // typed text and rechecks the Done button.
                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthAuthenticateUrl), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _authenticateUrl = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.IsRequired = true;
                        info.DisplayString = _authenticateUrl;
                        info.DisplayHint = "";  // we need something to prevent PropertyEditorSingleLineTextInputController.HandleInitialLayout from adding in Hello, World! as the placeholder text
                    })));

                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthTokenUrl), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _tokenUrl = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.IsRequired = true;
                        info.DisplayString = _tokenUrl;
                        info.DisplayHint = "";  // we need something to prevent PropertyEditorSingleLineTextInputController.HandleInitialLayout from adding in Hello, World! as the placeholder text
                    })));


                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthClientId), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _clientId = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.IsRequired = true;
                        info.DisplayString = _clientId;
                        info.DisplayHint = "";  // we need something to prevent PropertyEditorSingleLineTextInputController.HandleInitialLayout from adding in Hello, World! as the placeholder text
                    })));

                // Client secret is shown as plain text input and is not required for OAuth, unlike
                // the two-legged shape below.
                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthClientSecret), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _clientSecret = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.DisplayString = _clientSecret;
                        info.DisplayHint = "";  // we need something to prevent PropertyEditorSingleLineTextInputController.HandleInitialLayout from adding in Hello, World! as the placeholder text
                    })));

                // Logout URL is optional. A blank value passes `IsValidUrl`, but a non-blank
                // malformed one blocks saving.
                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthLogoutUrl), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _logoutUrl = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.DisplayString = _logoutUrl;
                        info.DisplayHint = "";  // we need something to prevent PropertyEditorSingleLineTextInputController.HandleInitialLayout from adding in Hello, World! as the placeholder text
                    })));

                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthScope), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _scope = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.DisplayString = _scope;
                        info.DisplayHint = "";  // we need something to prevent PropertyEditorSingleLineTextInputController.HandleInitialLayout from adding in Hello, World! as the placeholder text
                    })));

                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthResource), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _resource = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.DisplayString = _resource;
                        info.DisplayHint = "";  // we need something to prevent PropertyEditorSingleLineTextInputController.HandleInitialLayout from adding in Hello, World! as the placeholder text
                    })));

                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthAdditionalParameters), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _additionalParameters = info.DisplayString;
                        OAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.DisplayString = _additionalParameters;
                        // The hint shows the expected key=value pairs joined by `&`.
                        info.DisplayHint = "param1=value1&param2=value2";
                    })));
            }
            else if(this.IsAwsAccount())
            {
                // AWS account fields: access key and secret key
                RPEditorSettingsInfo accessKey = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.AccessKey, "", RPEditorSettingsDisplayValueType.TextInputPassword,
                    new ObjectBlock(i => { UserUpdatedAccessKey((RPEditorSettingsInfo)i); })
                    , new ObjectBlock(i => { SetupAccessKey((RPEditorSettingsInfo)i); }));
                // Both AWS keys use password-style inputs. Their setup blocks load the stored
                // values into fields but do not set the cells' `DisplayString`.
                result.Add(accessKey);

                RPEditorSettingsInfo secretKey = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SecretKey, "", RPEditorSettingsDisplayValueType.TextInputPassword,
                    new ObjectBlock(i => { UserUpdatedSecretKey((RPEditorSettingsInfo)i); })
                    , new ObjectBlock(i => { SetupSecretKey((RPEditorSettingsInfo)i); }));
                result.Add(secretKey);
            }
            else if(this.IsTwoLeggedOAuthAccount())
            {
                // client Id
                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthClientId), blankCellKey, RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(obj =>
                    {
                        // Two-legged rows call `TwoLeggedOAuthAccountFieldsChanged`, which
                        // requires both client id and secret along with the alias.
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _clientId = info.DisplayString;
                        TwoLeggedOAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.IsRequired = true;
                        info.DisplayString = _clientId;
                    })));

                // client secret
                result.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(Infragistics.EMLocalizationKeys.OAuthClientSecret), blankCellKey, RPEditorSettingsDisplayValueType.TextInputPassword,
                    new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        _clientSecret = info.DisplayString;
                        TwoLeggedOAuthAccountFieldsChanged();
                    })
                    , new ObjectBlock(obj =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                        info.IsRequired = true;
                        info.DisplayString = _clientSecret;
                    })));
            }
            else
            {
                RPEditorSettingsInfo username = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.Username, "", RPEditorSettingsDisplayValueType.TextInput,
                    new ObjectBlock(i => { UserUpdatedUserName((RPEditorSettingsInfo)i); })
                    , new ObjectBlock(i => { SetupUserName((RPEditorSettingsInfo)i); }));

                // if user clicks 'Done' button from this cell, the account is saved, then we move back to the DS editor
                username.SecondaryActionBlock = new ObjectBlock( o => { UserUpdatedUserName((RPEditorSettingsInfo)o); } );
                // Autocorrect is off so usernames are not altered while typing.
                username.UseAutoCorrect = false;
                result.Add(username);

                // Non-OAuth account fields
                RPEditorSettingsInfo password = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.Password, "", RPEditorSettingsDisplayValueType.TextInputPassword,
                    new ObjectBlock(i => { UserUpdatedPassword((RPEditorSettingsInfo)i); })
                    , new ObjectBlock(i => { SetupPassword((RPEditorSettingsInfo)i); }));

                // if user clicks 'Done' button from this cell, the account is saved, then we move back to the DS editor
                password.SecondaryActionBlock = new ObjectBlock( o => { UserUpdatedPassword((RPEditorSettingsInfo)o); } );
                result.Add(password);
            }



            // Spacer row separating the credential fields from the alias.
            result.Add(RPEditorSettingsInfo.CreateProperty(null, "", RPEditorSettingsDisplayValueType.Spacer));

            // Alias row is shown for every shape, because each shape's required-field check
            // includes the alias.
            RPEditorSettingsInfo alias = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.Alias, "", RPEditorSettingsDisplayValueType.TextInput,
                new ObjectBlock(i => { UserUpdatedAlias((RPEditorSettingsInfo)i); })
                , new ObjectBlock(i => { SetupAlias((RPEditorSettingsInfo)i); }));

            // if user clicks 'Done' button from this cell, the account is saved, then we move back to the DS editor
            alias.SecondaryActionBlock = new ObjectBlock( o => { UserUpdatedAlias((RPEditorSettingsInfo)o); } );
            result.Add(alias);

            // Storage message built in `LoadSubviews` from `_credentialsModel` closes the list.
            result.Add(RPEditorSettingsInfo.CreateContent(blankCellKey, _credentialsMessage));

            return result;
        }

        /// <summary>
        /// Refresh the grid items
        /// </summary>
        protected virtual void UpdateGrid()
        {
            // Rebuilds the whole row list, so every setup block runs again. Setup blocks for
            // generic and AWS fields reload their values from `_accountMetadata`. Requires
            // `LoadSubviews` to have run.
            _dsh.Data = this.ResolveGridItems();
            _dsh.InvalidateData();
            _grid.UpdateData(true);
        }

        /// <summary>
        /// Refresh data cells
        /// </summary>
        /// <param name="info"></param>
        protected void RefreshData(RPEditorSettingsInfo info)
        {
            // With a non-null info and visible cells, every visible cell except the one holding
            // info is given its own Data again and the edited cell is left alone. Otherwise the
            // full grid is rebuilt.
            CPList visibleCells = _grid.VisibleCellsPaths;

            if (info != null && visibleCells.Count > 0)
            {
                for (int i = 0; i < visibleCells.Count; i++)
                {
                    CPCellPath path = (CPCellPath)visibleCells[i];

                    CPGridViewCellBase cell = _grid.CellAtPath(path);
                    // Compares by reference, so only the exact info object passed in is skipped.
                    if (cell.Data != info)
                    {
                        cell.Data = cell.Data;
                    }
                }
            }
            else
            {
                this.UpdateGrid();
            }
        }

        /// <summary>
        /// The grid fills the space between a top padding and the button bar. With h=600, pad=10
        /// and a 60-high bar, the grid gets y=10 and height 530, and the bar gets y=540.
        /// </summary>
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            double pad = this.CurrentTheme.Padding10;
            double buttonBarHeight = _buttonArea.GetCalculatedHeight(w);

            View.MeasureView(_grid, 0, pad, w, h - buttonBarHeight - pad, 1);
            View.MeasureView(_buttonArea, 0, h-buttonBarHeight, w, buttonBarHeight, 1);
        }

        protected override CPViewBase InitialFocusElement { get { return _grid; } }

        /// <summary>
        /// Called on LoadView function call
        /// </summary>
        public override void LoadSubviews()
        {
            base.LoadSubviews();

            // Order matters. The button must exist before `DisableDone`, and both content views
            // must exist before `ResolveGridItems` runs at the end.
            _grid = new CPGridView(ContextId);
            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _grid.SelectionType = CPGridViewSelectionType.None;
            _grid.SetScrollBarVisiblitity(false, true);
            UIUtility.SetAccessibilityName(_grid, "grid_NewServerDialog");

            View.AddSubview(_grid);

            _buttonArea = new CPButtonAreaView(ContextId);
            View.AddSubview(_buttonArea);

            // Label reads Edit or Add according to `_editExistingAccount`. Tapping runs the full
            // verify-and-save flow.
            _doneButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(_editExistingAccount ? EMLocalizationKeys.Edit : EMLocalizationKeys.Add),
                (x, y) => { this.VerifyAndSaveAccount(); }, CPIconButtonStyle.IconTextVertical);
            // Starts disabled even when editing. Only an update block that finds every required
            // field filled enables it.
            DisableDone();

            UIUtility.SetAccessibilityName(_doneButton, "button_DataSurceEditor_Done");

            // Grid configuration
            string resourceText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthRedirectUrlInfo) + " %@";
            // `%@` is the placeholder the content view fills with the redirect URI.
            _redirectUrlCell = new RVOAuthRedirectUrlInfoContentView(this.ContextId, resourceText, RPAddNewOAuthCredentialViewController.RedirectUri());

            _credentialsMessage = new RVEditorSettingsMessageContentView(this.ContextId, RVCredentialsHelper.GetCredentialsStorageMessage(_credentialsModel));

            _dsh = new RPEditorSettingsDSH(ContextId);
            // First row build happens here, after the fields were seeded by the constructor.
            _dsh.Data = ResolveGridItems();
            _grid.SetDataSource(_dsh);
        }

        /// <summary>
        /// Method on ViewDidLoad function call
        /// </summary>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // Title follows the same add/edit choice as the Done button label.
            this.Title = NativeEMLocalizeUtil.Localize(_editExistingAccount ? EMLocalizationKeys.EditCredentials : EMLocalizationKeys.AddCredentials);

            // The close button dismisses the view without saving and never invokes
            // `_successBlock`.
            CPIconLabelButton close = this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) => this.Close());
            UIUtility.SetAccessibilityName(close, "button_AddCredentials_Close");

            this.AccessibilityName = "CredentialInputDialog";

            AddRightBarButtonItem(close);
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
        }

        // Generic accounts with username and password 

        void UserUpdatedUserName(RPEditorSettingsInfo info)
        {
            // Stores typed text and rechecks the generic required fields.
            _userNameValue = info.DisplayString;
            GenericAccountFieldsChanged();
        }

        void SetupUserName(RPEditorSettingsInfo info)
        {
            // The cast assumes generic metadata, which holds when this row is shown for an account
            // whose type matches no other shape. Stored domain and username are joined, so domain
            // "CORP" and user "jo" display as `CORP\jo`.
            String domain = _accountMetadata != null ? ((GenericAccountMetadata)_accountMetadata).Domain : "";
            _userNameValue = _accountMetadata != null ? ((GenericAccountMetadata)_accountMetadata).Username : "";

            if (!CPStringUtility.IsBlank(domain))
            {
                _userNameValue = domain + @"\" + _userNameValue;
            }

            info.DisplayString = _userNameValue;
            // The hint's `%@` placeholder is replaced with a backslash to show the domain
            // separator.
            info.DisplayHint = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UsernameHint), "%@", @"\");
            info.AccessibilityName = "textField_UserName";
        }

        void UserUpdatedPassword(RPEditorSettingsInfo info)
        {
            _passwordValue = info.DisplayString;
            GenericAccountFieldsChanged();
        }

        void SetupPassword(RPEditorSettingsInfo info)
        {
            // Loads the stored password into the field only; the cell shows just the hint, so
            // existing passwords are not displayed.
            _passwordValue = _accountMetadata != null ? ((GenericAccountMetadata)_accountMetadata).Password : "";
            info.DisplayHint = "1234";

            /* the user clicked enter when editing the password field, so we verify the account and move to the next screen if valid. */
            info.EnterKeyPressedBlock = new ObjectBlock(o => {
                UserUpdatedPassword((RPEditorSettingsInfo)o);
                if(!_doneButton.IsDisabled())
                {
                    VerifyAndSaveAccount();
                }
            });
            info.AccessibilityName = "textField_Password";
        }

        // Aws Accounts
        void UserUpdatedSecretKey(RPEditorSettingsInfo info)
        {
            _secretKeyValue = info.DisplayString;
            AwsAccountFieldsChanged();
        }

        void SetupSecretKey(RPEditorSettingsInfo info)
        {
            // Casts to `AwsAccountMetadata`; this setup runs only for rows built in the AWS
            // branch.
            _secretKeyValue = _accountMetadata != null ? ((AwsAccountMetadata)_accountMetadata).SecretKey : "";

            /* the user clicked enter when editing the secret key field, so we verify the account and move to the next screen if valid. */
            info.EnterKeyPressedBlock = new ObjectBlock(o => {
                UserUpdatedSecretKey((RPEditorSettingsInfo)o);
                if (!_doneButton.IsDisabled())
                {
                    VerifyAndSaveAccount();
                }
            });
            info.AccessibilityName = "textField_SecretKey";
        }

        void UserUpdatedAccessKey(RPEditorSettingsInfo info)
        {
            _accessKeyValue = info.DisplayString;
            AwsAccountFieldsChanged();
        }

        void SetupAccessKey(RPEditorSettingsInfo info)
        {
            // Access key has no Enter handler. Only the secret key row submits on Enter.
            _accessKeyValue = _accountMetadata != null ? ((AwsAccountMetadata)_accountMetadata).AccessKey : "";
            info.AccessibilityName = "textField_AccessKey";
        }

        // Non generic account fields

        void UserUpdatedAlias(RPEditorSettingsInfo info)
        {
            // The alias counts in every shape's check, so the check for whichever shape is active
            // reruns here.
            _aliasValue = info.DisplayString;

            if(IsOAuthAccount()) { OAuthAccountFieldsChanged(); }
            else if (IsAwsAccount()) { AwsAccountFieldsChanged(); }
            else if (IsTwoLeggedOAuthAccount()) { TwoLeggedOAuthAccountFieldsChanged(); }
            else { GenericAccountFieldsChanged(); }

        }

        void SetupAlias(RPEditorSettingsInfo info)
        {
            // Editing keeps the existing name unchanged. New accounts pass the default name
            // through `RVCredentialsHelper.ValidateName` together with the existing accounts.
            _aliasValue = _editExistingAccount ? _defaultName : RVCredentialsHelper.ValidateName(_defaultName, _accounts);

            info.DisplayString = _aliasValue;
            /* the user clicked enter when editing the cell, so we verify the account and move to the next screen if valid. */
            info.EnterKeyPressedBlock = new ObjectBlock(o => {
                UserUpdatedAlias((RPEditorSettingsInfo)o);
                if (!_doneButton.IsDisabled())
                {
                    VerifyAndSaveAccount();
                }
            });
            info.AccessibilityName = "textField_Alias";
        }

        // OAuth account validation

        private void TwoLeggedOAuthAccountFieldsChanged()
        {
            // Enables Done only when client id, client secret and alias are all non-blank.
            bool enable = this.VerifyTwoLeggedOAuthRequiredFields();
            this.ToggleDoneButtonEnabled(enable);
        }

        private bool VerifyTwoLeggedOAuthRequiredFields()
        {
            return !CPStringUtility.IsBlank(_clientId) && !CPStringUtility.IsBlank(_clientSecret) && !CPStringUtility.IsBlank(_aliasValue);
        }

        private void OAuthAccountFieldsChanged()
        {
            // OAuth needs client id, authenticate URL, token URL and alias. Client secret and the
            // other fields may be blank.
            bool enable = this.VerifyOAuthRequiredFields();
            this.ToggleDoneButtonEnabled(enable);
        }

        private bool VerifyOAuthRequiredFields()
        {
            return !CPStringUtility.IsBlank(_clientId) && !CPStringUtility.IsBlank(_authenticateUrl) && !CPStringUtility.IsBlank(_tokenUrl) && !CPStringUtility.IsBlank(_aliasValue);
        }


        // Non oauth account fields validation


        private void GenericAccountFieldsChanged()
        {
            // Generic accounts need alias, username and password non-blank. The password may come
            // from stored metadata, as set by `SetupPassword`.
            bool enable = !CPStringUtility.IsBlank(_aliasValue) && !CPStringUtility.IsBlank(_userNameValue) && !CPStringUtility.IsBlank(_passwordValue);
            this.ToggleDoneButtonEnabled(enable);
        }

        private void AwsAccountFieldsChanged()
        {
            // AWS needs alias plus both keys non-blank.
            bool enable = !CPStringUtility.IsBlank(_aliasValue) && !CPStringUtility.IsBlank(_secretKeyValue) && !CPStringUtility.IsBlank(_accessKeyValue);
            this.ToggleDoneButtonEnabled(enable);
        }

        /// <summary>
        /// Called when there is a property change. param: enabled - true enables done button, false disables done button.
        /// </summary>
        /// <param name="enabled"></param>
        private void ToggleDoneButtonEnabled(bool enabled)
        {
            // Does nothing before `LoadSubviews` creates the button. Afterwards it only acts when
            // the state actually changes, so repeated checks do not trigger extra layouts.
            if( _doneButton == null) { return; }

            if(enabled && _doneButton.IsDisabled()) { this.EnableDone();}
            else if(!enabled && !_doneButton.IsDisabled()) { this.DisableDone();}
        }

        protected void EnableDone()
        {
            // A layout pass follows because the button's enabled state changes how the button area
            // draws.
            _doneButton.Enable();
            TriggerLayout();
        }

        protected void DisableDone()
        {
            _doneButton.Disable();
            TriggerLayout();
        }

        /// <summary>
        /// Called when user clicks done, to verify generic account metadata, and save; or verify OAuth account metadata and save.
        /// </summary>
        private void VerifyAndSaveAccount()
        {
            // A false result means an alert was shown and nothing was saved. Each of those alerts
            // re-enables Done when dismissed.
            if (LoadAccountMetadata())
            {
                // The branch checks the rebuilt metadata's type. Only full OAuth needs an
                // interactive sign-in before saving.
                if (_accountMetadata.AccountType == AccountType.OAuth)
                {
                    this.VerifyAndSetOAuthAccount();
                }
                else
                {
                    // Non-OAuth save path. Success closes the view and then hands the metadata to
                    // `_successBlock`, and failure re-enables Done.
                    RVAccountController accountController = new RVAccountController(this.ContextId, _accountManager, _credentialsModel, View);
                    accountController.VerifyAndSaveAccount(_accountMetadata, _editExistingAccount, _previousAccountName,
                        delegate {
                            // close this view, call UseAccountFinished predefinedblock with the new/modifed account metadata, 
                            // which finishes the DS editor/favorites editor
                            Close(false, delegate { _successBlock.Invoke(_accountMetadata); });
                        },
                        delegate {
                            EnableDone();
                        });
                }
            }
        }

        private void VerifyAndSetOAuthAccount()
        {
            // Reached only when `LoadAccountMetadata` just built an `OAuthAccountMetadata`, so the
            // cast matches.
            OAuthAccountMetadata metadata = (OAuthAccountMetadata)_accountMetadata;

            // The provider receives the metadata's values, where blank fields were already turned
            // into null by `NullIfEmpty`.
            GenericOAuthProvider provider = new GenericOAuthProvider(ContextId, metadata.ClientId, metadata.ClientSecret,
                metadata.AuthenticateUrl, metadata.TokenUrl, metadata.LogoutUrl, metadata.Scope, metadata.Resource, metadata.AdditionalParameters, metadata.RedirectUri);

            // On success the web view is popped and the token is saved with the account. On error
            // an alert is shown on the main thread, and dismissing it pops the web view and
            // re-enables Done.
            ViewControllerBase webViewController = RVUtility.Utility(this.ContextId).CreateGenericOAuthSignInWebViewController(provider,
                delegate(object token)
                {
                    NavigationController.PopViewController(true);
                    OAuthLoginFinished((Token)token);
                },
                delegate(CPError e)
                {
                    NativeThreadUtility.ExecuteOnMainThread(delegate
                    {
                        CPPopupManager.Alert(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), e.ErrorMessage,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, delegate(object result)
                            {
                                // When the alert is dismissed we by default should pop the OAuthSignInWebView
                                // Preventing user from getting stuck
                                NavigationController.PopViewController(false);
                                ToggleDoneButtonEnabled(true);
                            });
                    });
                });

            // Pushed on top of this controller. Both callbacks above pop it again.
            NavigationController.PushViewController(webViewController, true);
        }
        
        private void OAuthLoginFinished(Token token)
        {
            // A null token saves nothing and leaves the view open.
            if (token != null)
            {
                OAuthAccountMetadata metadata = (OAuthAccountMetadata)_accountMetadata;
                // The token is attached to the rebuilt metadata before saving, so the stored
                // account includes it.
                metadata.Token = token;
                
                RVAccountController accountController = new RVAccountController(this.ContextId, _accountManager, _credentialsModel, View);
                accountController.VerifyAndSaveAccount(metadata, _editExistingAccount, _previousAccountName,
                    delegate {
                        // close this view, call UseAccountFinished predefinedblock with the new/modifed account metadata, 
                        // which finishes the DS editor/favorites editor
                        Close(false, delegate { _successBlock.Invoke(metadata); });
                    },
                    delegate {
                        ToggleDoneButtonEnabled(true);
                    });
            }
		}

        /// <summary>
        /// Blank text becomes null, so "" yields null and "x" yields "x"; optional OAuth fields are
        /// stored as null rather than blank.
        /// </summary>
        private string NullIfEmpty(string text)
        {
            if (CPStringUtility.IsBlank(text))
            {
                return null;
            }

            return text;
        }

        private bool IsValidUrl(string url)
        {
            // Blank URLs count as valid here, since required blanks were already rejected by the
            // Done-button check. A non-blank invalid URL shows an alert naming it, substituted for
            // `{0}`, and returns false.
            if (!CPStringUtility.IsBlank(url) && !NativeStringUtility.IsValidUrl(url))
            {
                string message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthCredentialsInvalidUrl);
                message = NativeStringUtility.Replace(message, "{0}", url);

                CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails), message, null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, delegate(object result)
                    {
                        ToggleDoneButtonEnabled(true);
                    });

                return false;
            }

            return true;
        }

        // Only loads account, does not save.
        protected bool LoadAccountMetadata()
        {
            // When editing, the Id is carried over so the save updates that account. New accounts
            // get a null Id.
            string name = _editExistingAccount ? _previousAccountName : null;
            string id = _editExistingAccount ? _accountMetadata.Id : null;
            
            if (IsOAuthAccount())
            {
                OAuthAccountMetadata newAccount = new OAuthAccountMetadata(id, _aliasValue);
                newAccount.ClientId = NullIfEmpty(_clientId);
                newAccount.ClientSecret = NullIfEmpty(_clientSecret);
                newAccount.AuthenticateUrl = NullIfEmpty(_authenticateUrl);
                newAccount.TokenUrl = NullIfEmpty(_tokenUrl);
                newAccount.LogoutUrl = NullIfEmpty(_logoutUrl);
                newAccount.Scope = NullIfEmpty(_scope);
                newAccount.Resource = NullIfEmpty(_resource);
                newAccount.AdditionalParameters = NullIfEmpty(_additionalParameters);
                newAccount.RedirectUri = RPAddNewOAuthCredentialViewController.RedirectUri();

                // Assigned before the URL checks, so even a rejected attempt replaces
                // `_accountMetadata` with the new object.
                _accountMetadata = newAccount;

                // Checks stop at the first invalid URL, so at most one alert is shown per attempt.
                if (!IsValidUrl(newAccount.AuthenticateUrl) || !IsValidUrl(newAccount.TokenUrl) || !IsValidUrl(newAccount.LogoutUrl))
                {
                    return false;
                }
            }
            else if (IsAwsAccount())
            {
                // Secret key is set after construction, and the AWS values are stored as entered,
                // with no blank-to-null conversion.
                _accountMetadata = new AwsAccountMetadata(id, _aliasValue, _accessKeyValue);
                ((AwsAccountMetadata)_accountMetadata).SecretKey = _secretKeyValue;
            }
            else if (IsTwoLeggedOAuthAccount())
            {
                _accountMetadata = new TwoLeggedOAuthAccountMetadata(id, _aliasValue, _clientId);
                ((TwoLeggedOAuthAccountMetadata)_accountMetadata).ClientSecret = _clientSecret;
            }
            else
            {
                // Built first with the full typed username, then replaced by the split parts if a
                // backslash is present.
                _accountMetadata = new GenericAccountMetadata(id, _aliasValue, _userNameValue);

                /* if username contains a backslash, assume DOMAIN\\USER format.  Split username into domain + username parts. */
                if (NativeStringUtility.Contains(_userNameValue, @"\"))
                {
                    // `CORP\jo` splits into Domain "CORP" and Username "jo"; only the first two
                    // pieces are used.
                    string[] splitUsername = NativeStringUtility.Split(_userNameValue, @"\");

                    ((GenericAccountMetadata)_accountMetadata).Domain = splitUsername[0];
                    ((GenericAccountMetadata)_accountMetadata).Username = splitUsername[1];
                }

                ((GenericAccountMetadata)_accountMetadata).Password = _passwordValue;
            }
            
            // forbid adding two accounts with the same name
            if(!_editExistingAccount || name != _accountMetadata.Name)
            {
                for(int i=0; i < _accounts.Count; i++)
                {
                    AccountMetadata cmpMetadata = (AccountMetadata)_accounts[i];
                    // `string.Equals` is case-sensitive, so an existing "Sales" blocks "Sales" but
                    // not "sales". New accounts have a null Id, so they are compared against all
                    // accounts.
                    if (cmpMetadata.Id != _accountMetadata.Id && _accountMetadata.Name.Equals(cmpMetadata.Name))
                    {
                        CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountNameIsNotUnique),
                            null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, delegate(object result)
                            {
                                EnableDone();
                            });
                        // Stops at the first clash, and the alert's dismissal re-enables Done.
                        return false;    
                    }
                }
            }

            return true;
        }
    }
}
