/*
 * Collects the settings for a generic OAuth client, runs an OAuth sign-in with them, and saves the
 * resulting account and token. The constructor copies any given account metadata into private
 * string buffers. LoadSubviews builds a name header, a grid of editable rows and a button area.
 * Each row's setter writes its buffer and re-runs validation, which enables or disables the done
 * button. Clicking done writes the buffers back into the shared metadata, checks the URLs and that
 * the name is unique, pushes a sign-in controller, and on a token saves through
 * RVAccountController before calling the completion block. The two content view classes supply the
 * redirect-URL row at the top of the grid and the storage message at its bottom.
 */
using System;
using Infragistics.AccountManagement;
using Infragistics.Auth;
using System.Windows.Input;
using System.Windows.Controls;
using System.Timers;

namespace Infragistics
{
    // ---------------------------------------------------------------
    // RPAddNewOAuthCredentialViewController
    // ---------------------------------------------------------------
    public class RPAddNewOAuthCredentialViewController : RPViewControllerBase
    {
		private CPEditableTitle _accountNameHeader;
		private CPIconButton _backButton;
		private CPIconLabelButton _doneButton;
		private CPIconLabelButton _deleteButton;

		// panels
		private CPButtonAreaView _buttonArea;

		/// <summary>
		/// Existing accounts; LoadAccountMetadata casts each item to AccountMetadata and compares
		/// names to reject duplicates.
		/// </summary>
		private CPList _accounts;
		private IAccountManager _accountManager;
		/// <summary>
		/// Selects the button layout (delete plus modify-and-use, or one center button) and is
		/// passed to both save calls in OAuthLoginFinished.
		/// </summary>
		private bool _editExistingAccount;
		/// <summary>
		/// Standalone mode: no back button, no delete button, Modify or Create labels, and
		/// SaveAccount instead of VerifyAndSaveAccount.
		/// </summary>
		private bool _managingCredentials;
		/// <summary>
		/// Name the account had before editing; needed because LoadAccountMetadata overwrites
		/// _accountMetadata.Name before the save calls run.
		/// </summary>
		private string _previousAccountName;
		private SelectCredentialsForDatasource _credentialsModel;

		/// <summary>
		/// Edited in place: LoadAccountMetadata writes the buffers into this same instance, and it
		/// dereferences it with no null check, so saving requires it to be non-null.
		/// </summary>
		private OAuthAccountMetadata _accountMetadata;
		private ExecutionBlock _onCompleted;

		private RPOAuthRedirectUrlInfoContentView _redirectUrlCell;
		private RPOAuthBottomMessageContentView _credentialsMessage;
		private CPGridView _gridView;
		private RPEditorSettingsDSH _dsh;

		/// <summary>
		/// Editing buffers. The editor rows and the name header read and write only these;
		/// _accountMetadata changes only when a save begins.
		/// </summary>
		private string _accountName;
		private string _clientId;
		private string _clientSecret;
		private string _authenticateUrl;
		private string _tokenUrl;
		private string _logoutUrl;
		private string _scope;
		private string _resource;
		private string _additionalParameters;

		/// <summary>
		/// Key for the text-view group that Unload removes.
		/// </summary>
		public static string TextViewScreenName = "RPAddNewOAuthCredentialScreen";

		public static readonly string REDIRECT_URI_PATH = "/callback/generic_oauth";

		/// <summary>
		/// Built on every call from the current service configuration, so the URL shown in the info
		/// row and the one stored in the metadata come from the same source.
		/// </summary>
		public static string RedirectUri()
		{
			return  InfragisticsAPIRequestBase.CurrentConfiguration.BaseServiceFabricURL + REDIRECT_URI_PATH;
		}

		public RPAddNewOAuthCredentialViewController(string contextId, SelectCredentialsForDatasource credentialsModel, OAuthAccountMetadata accountMetadata, CPList accounts, IAccountManager accountManager, bool editExistingAccount, bool managingCredentials, ExecutionBlock onCompleted)
			: base(contextId)
		{
			_credentialsModel = credentialsModel;
			_accountMetadata = accountMetadata;

			_accounts = accounts;
			_accountManager = accountManager;
			_editExistingAccount = editExistingAccount;
			// Editing reads the old name here, so editing an account requires non-null metadata
			// even though the block below checks for null.
			_previousAccountName = _editExistingAccount ? _accountMetadata.Name : null;
			_onCompleted = onCompleted;
			_managingCredentials = managingCredentials;

			// With null metadata the buffers stay null, so the three required fields fail
			// validation and the done button starts disabled.
			if (_accountMetadata != null)
			{
				_accountName = _accountMetadata.Name;
				_clientId = _accountMetadata.ClientId;
				_clientSecret = _accountMetadata.ClientSecret;
				_authenticateUrl = _accountMetadata.AuthenticateUrl;
				_tokenUrl = _accountMetadata.TokenUrl;
				_logoutUrl = _accountMetadata.LogoutUrl;
				_scope = _accountMetadata.Scope;
				_resource = _accountMetadata.Resource;
				_additionalParameters = _accountMetadata.AdditionalParameters;
			}
		}

		public override void LoadSubviews()
        {
			base.LoadSubviews();

			// The close button is added in every mode; only the back button depends on
			// _managingCredentials.
			var nativeCloseButton = this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), delegate (double x, double y) { Close(); });
			AddRightBarButtonItem(nativeCloseButton);

			// if managing we're viewing this standalone, so no "back" option
			if (!_managingCredentials)
            {
				_backButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Tertiary);
				_backButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());
				_backButton.AddClickHandler(delegate (double x, double y) { NavigateBack(); });
				View.AddSubview(_backButton);
			}

			// The commit callback copies the edited title into _accountName, revalidates, and lays
			// out again because the header's width can change. The name is not one of the required
			// fields.
			_accountNameHeader = new CPEditableTitle(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Name), "", (o) => {
				_accountName = _accountNameHeader.Title;
				AccountFieldsChanged();
				TriggerLayout();
			}, EMIcons.Icons().GetEditIcon(), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), EMIcons.Icons().GetDoneColorlessIcon());
			_accountNameHeader.Title = _accountName;
			View.AddSubview(_accountNameHeader);
			UIUtility.SetAccessibilityName(_accountNameHeader, "textField_AccountEditor_AccountName");

			string urlFormat = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthRedirectUrlInfo) + " %@";
			// Both content views must exist before ResolveOauthFields runs, because it reads these
			// fields at that moment to build its content rows.
			_redirectUrlCell = new RPOAuthRedirectUrlInfoContentView(this.ContextId, urlFormat, RPAddNewOAuthCredentialViewController.RedirectUri());

			_credentialsMessage = new RPOAuthBottomMessageContentView(ContextId, _credentialsModel);

			_gridView = new CPGridView(ContextId);
			_gridView.HeaderHeight = 0;
			_gridView.RowSeparatorHeight = 0;
			_gridView.RowSpacing = NativeUIUtility.Utility().Densify(1);
			View.AddSubview(_gridView);
			_dsh = new RPEditorSettingsDSH(ContextId);
			// The data source is filled once; later edits flow through the row setters, not
			// through rebuilding this list.
			_dsh.Data = ResolveOauthFields();
			_gridView.SetDataSource(_dsh);

			// A change in the button area's size triggers a relayout, because LayoutSubviews gives
			// the grid whatever height the button area leaves.
			_buttonArea = new CPButtonAreaView(ContextId);
			_buttonArea.NotifySizeChangedBlock = delegate () { TriggerLayout(); };
			View.AddSubview(_buttonArea);

			// Editing inside a flow shows Delete on the left and Modify-and-Use on the right.
			// Every other case gets one center button, labeled Modify or Create when managing and
			// Create-and-Use otherwise.
			if (_editExistingAccount && !_managingCredentials)
			{
				_deleteButton = _buttonArea.AddLeftButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteAccount), delegate (double x, double y) { AskToDeleteAccount(_accountMetadata); }, CPIconButtonStyle.PrimaryDestructive);
				_deleteButton.SetColor(CurrentTheme.ErrorColorTextOnly.Native);
				UIUtility.SetAccessibilityName(_deleteButton, "button_OAuthCredentialEditor_Delete");

				_doneButton = _buttonArea.AddRightButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ModifyAndUse), delegate (double x, double y) { UseAccountClicked(); }, CPIconButtonStyle.SecondaryGuide);
			}
			else
			{//  when MANAGING, this needs to be a modify button 
				string buttonLabel = "";
				if (_managingCredentials)
                {
					buttonLabel = (_editExistingAccount) ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Modify) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Create);
				}
                else
                {
					buttonLabel = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreateAndUse);
                }
				_doneButton = _buttonArea.AddCenterButton(null, buttonLabel, delegate (double x, double y) { UseAccountClicked(); }, CPIconButtonStyle.SecondaryGuide);
			}
			// _doneButton is assigned in both branches above, so by this point every mode has a
			// save button.
			UIUtility.SetAccessibilityName(_doneButton, "button_OAuthCredentialEditor_Save");
		}

		/// <summary>
		/// Builds the grid rows in display order: redirect info, authenticate URL, token URL,
		/// client id, client secret, logout URL, scope, resource, additional parameters, storage
		/// message. In each property, the first delegate copies the row's DisplayString into its
		/// buffer and revalidates. The second fills the row from the buffer.
		/// </summary>
		private CPList ResolveOauthFields()
		{
			CPList l = new CPList();
			// All rows share this one group key.
			string g = "fields";
			l.Add(RPEditorSettingsInfo.CreateContent(g, _redirectUrlCell));
			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthAuthenticateUrl), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_authenticateUrl = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					// IsRequired is set on exactly the three rows that VerifyRequiredFields
					// checks; keep the two in step.
					i.IsRequired = true;
					i.DisplayString = _authenticateUrl;
					i.DisplayHint = "";
				}));

			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthTokenUrl), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_tokenUrl = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					i.IsRequired = true;
					i.DisplayString = _tokenUrl;
					i.DisplayHint = "";
				}));

			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthClientId), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_clientId = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					i.IsRequired = true;
					i.DisplayString = _clientId;
					i.DisplayHint = "";
				}));

			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthClientSecret), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_clientSecret = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					// The secret is optional here: no IsRequired, and VerifyRequiredFields ignores
					// it.
					var i = (RPEditorSettingsInfo)obj;
					i.DisplayString = _clientSecret;
					i.DisplayHint = "";
				}));

			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthLogoutUrl), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_logoutUrl = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					i.DisplayString = _logoutUrl;
					i.DisplayHint = "";
				}));

			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthScope), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_scope = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					i.DisplayString = _scope;
					i.DisplayHint = "";
				}));

			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthResource), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_resource = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					i.DisplayString = _resource;
					i.DisplayHint = "";
				}));

			l.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthAdditionalParameters), g, RPEditorSettingsDisplayValueType.TextInput,
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					_additionalParameters = i.DisplayString;
					AccountFieldsChanged();
				},
				delegate (object obj) {
					var i = (RPEditorSettingsInfo)obj;
					i.DisplayString = _additionalParameters;
					// The hint shows the expected query-string shape; the text is stored as typed,
					// apart from empty becoming null.
					i.DisplayHint = "param1=value1&param2=value2";
				}));

			l.Add(RPEditorSettingsInfo.CreateContent(g, _credentialsMessage));

			return l;
		}

		protected override CPViewBase InitialFocusElement { get { return _gridView; } }
		protected override bool CustomNavBarExeperience { get { return true; } }
		protected override bool HideCustomBackButton { get { return true; } }
		/// <summary>
		/// LoadSubviews does not evaluate validation, so the button's first enabled state is set
		/// here. For a new account with empty fields it starts disabled.
		/// </summary>
		public override void ViewDidAppear(bool animated)
		{
			base.ViewDidAppear(animated);
			ToggleSaveButtonEnabled(VerifyRequiredFields());
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();
			Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthAccountDetails);
		}

		public override void Unload()
        {
			base.Unload();
			// Removes the text-view group registered under this context and screen name.
			CPTextViewManager.UnregisterGroup(ContextId, TextViewScreenName); 
		}

		/// <summary>
		/// Stacks three regions: a header row of LargeHitSize height below a Padding10 gap, the
		/// grid filling the middle, and the button area pinned to the bottom. For example, with
		/// h=800, a gap of 10, a hit size of 44 and a button area of 60, the grid starts at y=54
		/// and is 686 high.
		/// </summary>
		public override void LayoutSubviews(double w, double h)
		{
            base.LayoutSubviews(w, h);

            // common calcValues
            double buttonSize = CurrentTheme.LargeHitSize;
			double _hPad = CurrentTheme.ResolvePaddingForModal(w);
			double _sPad = CurrentTheme.Padding10;

			double gridHeight;
			double contentWidth = w - _hPad * 2;
			double y = 0;
			double buttonAreaHeight;

			double x = _hPad;
			double backButtonRightPos = x;

			if (_backButton != null)
			{
				double _bbs = _backButton.GetCalculatedHeight();
				double _bx = _sPad;
				// Centers the back button vertically within the header row, which itself starts
				// _sPad from the top.
				MeasureView(_backButton, _bx, (buttonSize - _bbs) / 2 + _sPad, _bbs, _bbs);
				// The header starts just right of the back button plus Padding5; without a back
				// button it starts at the modal padding _hPad.
				backButtonRightPos = (_bbs + _bx + CurrentTheme.Padding5);
			}

			_accountNameHeader.CalculateSize(w - backButtonRightPos - _hPad);
			MeasureView(_accountNameHeader, backButtonRightPos, _sPad, _accountNameHeader.GetCalculatedWidth(), buttonSize);
			y += _sPad + buttonSize;

			// button-area placement and size-fitting
			buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);
			gridHeight = h - y - buttonAreaHeight;


			// The container width is set before the grid is measured, so rows size to the padded
			// content width.
			_dsh.SetContainerWidth(contentWidth);
			View.MeasureView(_gridView, x, y, contentWidth, gridHeight);

			// The button area spans the full width and ignores _hPad.
			View.MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);
		}

		private void NavigateBack()
		{
			NavigationController.PopViewController(true);
		}

		protected override void BackClicked()
		{
			NavigateBack();
		}

		protected override bool BackspaceCausesPop { get { return true; } }

		/// <summary>
		/// Return confirms only if the done button is enabled when the list is built. _doneButton
		/// is read without a null check, so this needs LoadSubviews to have run.
		/// </summary>
		public override CPList GetSupportedKeyCommands()
		{
			CPList commands = base.GetSupportedKeyCommands();
			if (!_doneButton.IsDisabled())
				commands.Add(new CPKeyCommand(new CPKeyCombo("Confirm", Key.Return), delegate (CPKeyCombo k) { UseAccountClicked(); }));
			return commands;
		}

		// ---------------------------------------------------------------------------
		// Add / Edit Account Validation
		// ---------------------------------------------------------------------------

		private void AccountFieldsChanged()
		{
			bool isValid = VerifyRequiredFields();
			ToggleSaveButtonEnabled(isValid);
		}

		// returns true if required fields are good to go
		private bool VerifyRequiredFields()
		{
			// Only client id, authenticate URL and token URL must be non-empty; URL format is
			// checked later, in LoadAccountMetadata.
			return !CPStringUtility.IsNullOrEmpty(_clientId) &&
				   !CPStringUtility.IsNullOrEmpty(_authenticateUrl) &&
				   !CPStringUtility.IsNullOrEmpty(_tokenUrl);
		}

		#region Helpers

		/// <summary>
		/// Skips layout while the view has no size yet, so fields edited before first layout don't
		/// lay out at zero dimensions.
		/// </summary>
		private void ForceLayout()
		{
			if (View.CurrentHeight > 0 && View.CurrentWidth > 0)
			{
				LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
			}
		}

		/// <summary>
		/// Acts only on a real state change, so at most one relayout runs per transition. A null
		/// button, before LoadSubviews, is ignored.
		/// </summary>
		private void ToggleSaveButtonEnabled(bool enabled)
		{
			if (_doneButton == null)
				return;

			if (enabled && _doneButton.IsDisabled())
			{
				_doneButton.Enable();
				ForceLayout();
			}
			else if (!enabled && !_doneButton.IsDisabled())
			{
				_doneButton.Disable();
				ForceLayout();
			}
		}

		/// <summary>
		/// The metadata goes both as the popup context and, through the closure, to DeleteAccount
		/// when the user confirms.
		/// </summary>
		private void AskToDeleteAccount(OAuthAccountMetadata metadata)
		{
			// Just ask.
			CPPopupManager.Ask(View,
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteAccount),
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSure),
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete),
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel),
				CurrentTheme.ErrorColor.Native, metadata,
				delegate(object o) { DeleteAccount(metadata); },
				null);
		}

		private void DeleteAccount(OAuthAccountMetadata metadata)
		{
			// Progress stays up until the asynchronous delete reports back. Success pops this
			// screen, Error shows an alert, and any other status only hides the progress.
			ProgressHelper.ShowProgress(View, null, null, true, true);
			_credentialsModel.DeleteAccount(metadata, delegate (object r) {
				ProgressHelper.HideProgress(View, true);
				ModelResult mr = (ModelResult)r;
				if (ModelResult.Success.Equals(mr.Status))
				{
					NavigationController.PopViewController();
				}
				else if (ModelResult.Error.Equals(mr.Status))
				{
					CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDeleteErrorMessage),
						null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
				}
			});
		}

		/// <summary>
		/// Writes the buffers into the shared metadata, with empty strings turned into null, and
		/// always stamps the redirect URI. It then validates. The metadata is mutated even when
		/// validation fails. Each failure shows an alert whose dismissal re-enables the save button
		/// that UseAccountClicked disabled.
		/// </summary>
		private bool LoadAccountMetadata()
		{
			_accountMetadata.Name = NullIfEmpty(_accountName);
			_accountMetadata.ClientId = NullIfEmpty(_clientId);
			_accountMetadata.ClientSecret = NullIfEmpty(_clientSecret);
			_accountMetadata.AuthenticateUrl = NullIfEmpty(_authenticateUrl);
			_accountMetadata.TokenUrl = NullIfEmpty(_tokenUrl);
			_accountMetadata.LogoutUrl = NullIfEmpty(_logoutUrl);
			_accountMetadata.Scope = NullIfEmpty(_scope);
			_accountMetadata.Resource = NullIfEmpty(_resource);
			_accountMetadata.AdditionalParameters = NullIfEmpty(_additionalParameters);
			_accountMetadata.RedirectUri = RedirectUri();

			// Short-circuits, so only the first bad URL is reported. Empty URLs pass, which leaves
			// the logout URL optional.
			if (!IsValidUrl(_accountMetadata.AuthenticateUrl) || !IsValidUrl(_accountMetadata.TokenUrl) || !IsValidUrl(_accountMetadata.LogoutUrl))
				return false;

			for (int i = 0; i < _accounts.Count; i++)
			{
				AccountMetadata account = (AccountMetadata)_accounts[i];
				// A clash is another account (different Id) with an exactly equal, case-sensitive
				// name. Excluding the same Id lets an edited account keep its own name, and a null
				// name skips the check.
				if (account.Id != _accountMetadata.Id && _accountMetadata.Name != null && _accountMetadata.Name.Equals(account.Name))
				{
					CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountNameIsNotUnique),
						 null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
						null, delegate (object obj) {
							ToggleSaveButtonEnabled(true);
						});
					return false;
				}
			}

			return true;
		}

		private string NullIfEmpty(string text)
		{
			// Normalizes "" to null so optional fields are stored as absent rather than empty.
			return CPStringUtility.IsNullOrEmpty(text) ? null : text;
		}

		private bool IsValidUrl(string url)
		{
			// Null or empty counts as valid; any other string must pass the platform URL check. On
			// failure, {0} in the localized message is replaced by the offending URL.
			if (!CPStringUtility.IsNullOrEmpty(url) && !NativeStringUtility.IsValidUrl(url))
			{
				string format = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthCredentialsInvalidUrl);
				format = NativeStringUtility.Replace(format, "{0}", url);
				CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountDetails), format, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
					null, delegate (object obj) { ToggleSaveButtonEnabled(true); });
				return false;
			}

			return true;
		}
		#endregion

		private void UseAccountClicked()
		{
			// Disabling first also removes the Return-key command, so a second login can't start.
			// Each failure path re-enables the button: the URL and name alerts, the sign-in error,
			// and the save error.
			ToggleSaveButtonEnabled(false);
			StartOAuthLogin();
		}

		private void StartOAuthLogin()
		{
			if (LoadAccountMetadata())
			{
				// Built from the metadata after normalization, so blank optional fields reach the
				// provider as null.
				GenericOAuthProvider genericOAuthProvider = new GenericOAuthProvider(ContextId,
						_accountMetadata.ClientId,
						_accountMetadata.ClientSecret,
						_accountMetadata.AuthenticateUrl,
						_accountMetadata.TokenUrl,
						_accountMetadata.LogoutUrl,
						_accountMetadata.Scope,
						_accountMetadata.Resource,
						_accountMetadata.AdditionalParameters,
						_accountMetadata.RedirectUri);

				ViewControllerBase c = RVUtility.Utility(ContextId).CreateGenericOAuthSignInWebViewController(genericOAuthProvider,
					delegate (object token)
					{
						// Pops the sign-in controller first, so this editor is back on top before
						// saving starts.
						NavigationController.PopViewController();
						OAuthLoginFinished((Token)token);
					},
					delegate (CPError e)
					{
                        // The error callback may arrive off the main thread, so the alert is
                        // marshalled there. Dismissing it pops the sign-in controller without
                        // animation and re-enables saving.
                        NativeThreadUtility.ExecuteOnMainThread(() => {
                            CPPopupManager.Alert(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), e.ErrorMessage, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, delegate (object obj) {
                                NavigationController.PopViewController(false);
                                ToggleSaveButtonEnabled(true);
                            });
                        });
					});

				NavigationController.PushViewController(c, true);
			}
		}

		private void OAuthLoginFinished(Token token)
		{
			// A null token is ignored and nothing is saved.
			if (token != null)
			{
				_accountMetadata.Token = token;
				RVAccountController accountController = new RVAccountController(ContextId, _accountManager, _credentialsModel, View);
				// On success, hides progress, pops this editor without animation, and runs the
				// optional completion block.
				ExecutionBlock handleResult = delegate ()
				{
					ProgressHelper.HideProgress(View, true);
					NavigationController.PopViewController(false);
					if (_onCompleted != null)
						_onCompleted();
				};

				ExecutionBlock handleError = delegate ()
				{
					ToggleSaveButtonEnabled(true);
				};

				// Inside a flow the account is verified and then saved; in management mode it is
				// saved directly.
				if (!_managingCredentials)
				{
					accountController.VerifyAndSaveAccount(_accountMetadata, _editExistingAccount, _previousAccountName, handleResult, handleError);
				}
				else
				{
					accountController.SaveAccount(_accountMetadata, _editExistingAccount, _previousAccountName, handleResult, handleError);
				}
			}
		}
	}


	// ---------------------------------------------------------------
	// RPOAuthRedirectUrlInfoContentView 
	// ---------------------------------------------------------------

	public class RPOAuthRedirectUrlInfoContentView : RPEditorSettingsContentView
    {
		private CPLabel _subtitle;
		private InteractiveLabel _urlMessage;
        private CPIconButton _icon;

		// sizing properties
		private double _minTextHeight;
		private double _mediumPadding;
		private double _extraSmallPadding;
		private double _smallPadding;
		private double _calcH;

        // sizing values
        private double _iconSize;
		private double _subtitleH;
		private double _urlMessageH;

		/// <summary>
		/// A grid row with a wrapped explanation, a decorative warning icon, and the redirect URL
		/// text. The URL's trigger copies the URL to the clipboard and shows a confirmation.
		/// </summary>
		public RPOAuthRedirectUrlInfoContentView(string contextId, string text, string url) : base(contextId)
        {
			this.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			this.SetCursor(CPCursors.Auto);
			_minTextHeight = CurrentTheme.MediumHitSize;
			_mediumPadding = CurrentTheme.Padding20;
			_smallPadding = CurrentTheme.Padding10;
			_extraSmallPadding = CurrentTheme.Padding5;

			_subtitle = new CPLabel(ContextId);
			_subtitle.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UseCredentialsMessage));
			_subtitle.SetTextWrapping(true);
			_subtitle.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			this.AddSubview(_subtitle);

			_icon = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.UnaryMedium);
			_icon.SetIcon(EMIcons.Icons().GetWarningAlertIcon(ContextId));
			// Disabled so the icon can't be clicked; IgnoreDisabledOpacity keeps it drawn at full
			// strength.
			_icon.Disable();
			_icon.IgnoreDisabledOpacity = true;
			this.AddSubview(_icon);

			_urlMessage = new InteractiveLabel(ContextId);
			_urlMessage.SetTextWrapping(true);
			_urlMessage.SetCursor(CPCursors.Link);
			_urlMessage.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFontName);
			_urlMessage.SetColors(CurrentTheme.ForegroundColor.Color, CurrentTheme.AccentColorTextOnly.Color);
			InteractionTrigger trigger = new InteractionTrigger(url, delegate ()
			{
				NativeUIUtility.Utility().CopyTextToClipboard(url);
				CPPopupManager.NotifyPositiveMessage(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UrlAddedToClipboard), null, null);
			});
			var cbs = new CPList();
			cbs.Add(trigger);
			_urlMessage.SetText(text, cbs);
			_urlMessage.LabelTextAlignment = System.Windows.TextAlignment.Left;
			this.AddSubview(_urlMessage);
		}

		/// <summary>
		/// Places the subtitle at the top. Below the subtitle and a Padding20 gap, it centers the
		/// icon and the URL text vertically in the remaining height. For example, with h=120,
		/// subtitle 30, padding 20 and icon 24, the gap ends at 50 and the icon sits at
		/// 50+(120-24-50)/2=73.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			MeasureView(_subtitle, 0, 0, w - _mediumPadding * 2, _subtitleH, CurrentTheme.RestOpacity);

			var _yBot = _subtitleH + _mediumPadding;

			MeasureView(_icon, _smallPadding, _yBot + (h - _iconSize - _yBot) / 2, _iconSize, _iconSize);
			MeasureView(_urlMessage, _smallPadding + _iconSize + _smallPadding, _yBot + (h - _urlMessageH - _yBot) / 2, w - _mediumPadding * 2, _urlMessageH);
		}

		/// <summary>
		/// Must run before SizeChanged, which uses the sizes cached here. The URL text's width also
		/// subtracts the icon and a small gap.
		/// </summary>
		public override void CalculateSizeToFit(double limitWidth)
		{
			_iconSize = _icon.SizingGuide.Size;

			_urlMessage.CalculateSizeToFit(limitWidth - _mediumPadding * 2 - _iconSize - _smallPadding);
			_urlMessageH = _urlMessage.GetCalculatedHeight();

			_subtitle.CalculateSizeToFit(limitWidth - _mediumPadding * 2);
			_subtitleH = _subtitle.GetCalculatedHeight();

			// Subtitle plus URL text plus two Padding20 gaps. The icon's height is not included,
			// so it relies on the URL text being at least as tall.
			_calcH = _subtitleH + _urlMessageH + _mediumPadding * 2;
		}

		public override double GetCalculatedHeight()
		{
			// Adds a Padding5 margin above and below the content height.
			return _calcH + _extraSmallPadding * 2;
		}
		public override bool OverridesFocus() { return false; }
	}

	// ---------------------------------------------------------------
	// RPOAuthBottomMessageContentView 
	// ---------------------------------------------------------------

	public class RPOAuthBottomMessageContentView : RPEditorSettingsContentView
    {
		/// <summary>
		/// A grid row holding a wrapped storage message chosen by RVCredentialsHelper from the
		/// credentials model.
		/// </summary>
		private CPLabel _message;

		// sizing properties
		private double _mediumPadding;
		private double _extraSmallPadding;
		private double _calcH;

		public RPOAuthBottomMessageContentView(string contextId, SelectCredentialsForDatasource credentialsModel) : base(contextId)
		{
			this.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			this.SetCursor(CPCursors.Auto);
			_mediumPadding = CurrentTheme.Padding20;
			_extraSmallPadding = CurrentTheme.Padding5;

			_message = new CPLabel(ContextId);
			_message.SetText(RVCredentialsHelper.GetCredentialsStorageMessage(credentialsModel));
			_message.SetTextWrapping(true);
			_message.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			this.AddSubview(_message);
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			// The label starts one Padding20 down. _calcH already includes that padding, so the
			// label's height here exceeds its text height by the same amount.
			MeasureView(_message, 0, _mediumPadding, w - _mediumPadding * 2, _calcH, CurrentTheme.RestOpacity);
		}

		public override void CalculateSizeToFit(double limitWidth)
		{
			_message.CalculateSizeToFit(limitWidth - _mediumPadding * 2);
			// For example, a 40-high message with Padding20 gives _calcH=60, and
			// GetCalculatedHeight returns 70 with Padding5 margins.
			_calcH = _message.GetCalculatedHeight() + _mediumPadding;
		}

		public override double GetCalculatedHeight()
		{
			return _calcH + _extraSmallPadding * 2;
		}
		public override bool OverridesFocus() { return false; }
	}
}
