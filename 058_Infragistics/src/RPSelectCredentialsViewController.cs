/*
 * Lets the user pick, add, edit or delete the account used to connect a data source, then verifies
 * it and reports back through the completion block. Each time the view appears, the accounts are
 * fetched from the credentials model and then the provider metadata. LoadAccounts filters and
 * groups them into the grid, whose cells this controller sets up. Choosing a row stores the
 * account. For an existing data source the Done button saves it, and otherwise the click saves at
 * once. A save runs under a cancellable progress overlay and, on success, updates the
 * anonymous-authentication property before invoking the completion block.
 */
namespace Infragistics
{
    using System;
    using Infragistics.ReportPlus;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;

    public class RPSelectCredentialsViewController : RPViewControllerBase, CPGridViewCellSetupDelegate, CPObjectDelegate
    {
        #region members

        private SelectCredentialsForDatasource _credentialsModel;

        private CPGridView _grid;

        private RPSelectAccountDSH _dsh;

        private bool _existingDataSource;

        private bool _connectingWidget;

        private CPList _accountsData;

        private ExecutionBlock _onCompleted;

        private string _selectedCredentialId;

        private CPIconLabelButton _doneButton;

        private CPButtonAreaView _buttonArea;

        private bool _supportsWindowsCurrentUserAuth;

        private bool _supportsAnonymousAuth;

        private CPModalHeaderLabel _navigationHeader;

        private AccountMetadata _accountMetadata;

        private CPEmptyStateView _emptyStateNoCredentials;

        private ProviderMetadata _providerMetadata;

        private RPDatasourceCell _dataSourceCell;

        #endregion
        #region properties

        protected override bool CustomNavBarExeperience
        {
            get { return true; }
        }

        protected override bool HideCustomBackButton
        {
            get { return true; }
        }

        protected override bool BackspaceCausesPop
        {
            get { return true; }
        }
        #endregion

        #region construction

        /// <summary>
        /// Only the id of the preselected account is kept here. The matching AccountMetadata object
        /// is looked up after the account list loads, in SetMetadataForSelectedAccount.
        /// </summary>
        public RPSelectCredentialsViewController(string contextId, SelectCredentialsForDatasource model, ExecutionBlock onCompleted, bool existingDataSource, bool connectingWidget) : base(contextId)
        {
            this._credentialsModel = model;
            this._onCompleted = onCompleted;
            this._existingDataSource = existingDataSource;
            this._connectingWidget = connectingWidget;
            if (model.AccountMetadata != null)
            {
                _selectedCredentialId = model.AccountMetadata.Id;
            }
        }

        /// <summary>
        /// Same as the main constructor with connectingWidget set to false, so titles and the Done
        /// label use the account wording.
        /// </summary>
        public RPSelectCredentialsViewController(string contextId, SelectCredentialsForDatasource model, ExecutionBlock onCompleted, bool existingDataSource) : this(contextId, model, onCompleted, existingDataSource, false)
        {
        }

        /// <summary>
        /// Builds the views top to bottom: data source summary cell, header with the add button,
        /// account grid, then the bottom button area. LayoutSubviews places them in that same
        /// vertical order.
        /// </summary>
        public override void LoadSubviews()
        {
            base.LoadSubviews();

            BaseDataSource ds = _credentialsModel.Context.DataSource;

            // The wrapper is used only to get the data source's display name and subtitle for the
            // summary cell.
            var item = new RPExistingProvider(ds, (BaseDataSource) null, null);
            var cellData = new RPMetadataDatasourceCellData(ContextId, ds.Provider, item.Name, item.SubTitle, null, null, null, null);

            _dataSourceCell = new RPDatasourceCell(ContextId, "datasourceCell", cellData);
            _dataSourceCell.SetBackgroundColor(ColorUtility.CreateNativeColor(0,0,0,0));
            View.AddSubview(_dataSourceCell);

            // The header's close action goes back rather than closing the whole flow.
            PointExecutionBlock close = new PointExecutionBlock((x, y) => { BackClicked(); });

            CPIconLabelButton navButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconAndText);
            navButton.SetIcon(EMIcons.Icons().GetPlusIcon());
            navButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Credentials));
            // The button passes itself in, so the account type menu can anchor below it.
            navButton.AddSelfReferenceClickHandler((object button) => { AddButonClicked((CPIconLabelButton) button); });
            CPList additionalButtons = new CPList();
            UIUtility.SetAccessibilityName(navButton, "button_Credentials_AddAccount");
            additionalButtons.Add(navButton);
            _navigationHeader = new CPModalHeaderLabel(ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CredentialsMessage), "", close, additionalButtons);
            _navigationHeader.TextLabel.SetTextWrapping(true);
            _navigationHeader.ShowSeparator = true;
            View.AddSubview(_navigationHeader);

            _grid = new CPGridView(ContextId);
            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _grid.RowHeight = CurrentTheme.ResolveItemGuide(SizingGuide).Height;
            _grid.SelectionType = CPGridViewSelectionType.None;
            _grid.SetScrollBarVisiblitity(false, true);
            View.AddSubview(_grid);

            // This controller is the grid's cell setup delegate, and CreateCell builds every row
            // as an RPCredentialCell. CellClicked and CellDataSet rely on that when they cast.
            _dsh = new RPSelectAccountDSH(ContextId, new CPGridViewColumnDefinition(ContextId, this, (identifier) => CreateCell(identifier)),  _credentialsModel.Context, this);
            
            _grid.SetDataSource(_dsh);

            _buttonArea = new CPButtonAreaView(ContextId);
            // LayoutSubviews reads the button area's height, so any size change must lay the view
            // out again.
            _buttonArea.NotifySizeChangedBlock = new ExecutionBlock(() =>
            {
                TriggerLayout();
            });
            View.AddSubview(_buttonArea);
            // Starts disabled and is enabled by ValidateForm only once an account is selected.
            _doneButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(_connectingWidget ? EMLocalizationKeys.Connect : EMLocalizationKeys.UseThisAccount), (x, y) => SaveAccountForDatasource(),
                CPIconButtonStyle.Fill);
            UIUtility.SetAccessibilityName(_doneButton, "button_UseThisAccount");
            _doneButton.Disable();
        }

        string SizingGuide
        {
            get { return RPEditorSettingsBaseCell.DefaultItemSizingGuide; }
        }
        #endregion

        protected override CPViewBase InitialFocusElement
        {
            get { return _grid; }
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            // connectingWidget takes priority over existingDataSource. For example, true/true
            // gives ConnectDatasource, false/true gives DataSourceAccount, and false/false gives
            // Accounts.
            Title = NativeEMLocalizeUtil.Localize(_connectingWidget ? EMLocalizationKeys.ConnectDatasource : _existingDataSource? EMLocalizationKeys.DataSourceAccount : EMLocalizationKeys.Accounts);
            CPIconLabelButton rightButton = CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) => Close(true));
            AddRightBarButtonItem(rightButton);
            TitleIcon = EMIcons.Icons().GetWidgetIcon();
        }

        

        /// <summary>
        /// Done button path. If the model reports a failure with no message of its own, the alert
        /// uses the localized FailedSetAccount text.
        /// </summary>
        private void SaveAccountForDatasource()
        {
            SaveAccountForDataSource(OnCompleted(rx =>
            {
                SetUseAnonymousAuthentication();
                _onCompleted.Invoke();
            }, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FailedSetAccount)));
        }

        /// <summary>
        /// Path used when a click saves straight away. On failure the cell is deselected and both
        /// the stored account and its id are cleared, so the Done button disables again and a
        /// reload does not reselect the rejected account.
        /// </summary>
        private void SaveAccountForDatasourceResetCellIfFail(RPCredentialCell cell)
        {
            SaveAccountForDataSource(OnCompleted(rx =>
            {
                SetUseAnonymousAuthentication();
                _onCompleted.Invoke();
            }, () =>
            {
                cell.SetSelected(false, true);
                _accountMetadata = null;
                _selectedCredentialId = null;
                ValidateForm();
            }));
        }

        /// <summary>
        /// Reads _accountMetadata, so it may run only after a successful save, which needs an
        /// account to be selected. Providers without anonymous support are left untouched.
        /// </summary>
        private void SetUseAnonymousAuthentication()
        {
            if (_supportsAnonymousAuth)
            {
                //When it's anonymous, we must add the  use anonymous authentication property. If anonymous is not
                //selected, then add it as false if there was a property
                if (_accountMetadata.AccountType == AccountType.Anonymous)
                {
                    _credentialsModel.Context.DataSource.Properties.SetBoolValue(EngineConstants.UseAnonymousAuthentication, true);
                }
                else
                {
                    // When the key is missing, nothing is written, so a data source that never had
                    // the property does not gain an explicit false.
                    if (_credentialsModel.Context.DataSource.Properties.ContainsKey(EngineConstants.UseAnonymousAuthentication))
                    {
                        _credentialsModel.Context.DataSource.Properties.SetBoolValue(EngineConstants.UseAnonymousAuthentication, false);
                    }
                }
            }
        }

        /// <summary>
        /// Every save goes through here. The callback always hides the progress overlay. If the
        /// user cancelled while verification was running, the result is dropped and the completion
        /// never runs. The flag is then cleared so the next save is not affected.
        /// </summary>
        private void SaveAccountForDataSource(ObjectBlock completed)
        {
            SaveAccountStarted();
            _credentialsModel.VerifyAndSetAccount(_accountMetadata, p =>
            {
                ProgressCompleted(); 
                if (!_progressCancelled)
                {
                    completed(p);
                }
                _progressCancelled = false;
            });
        }
        
        private string GetErrorMessage(object param)
        {
            string[] error = NativeStringUtility.Split((string)param, ":");
            if (error.Length > 1)
            {
                return error[1];
            }
            return error[0];
        }

        /// <summary>
        /// Unwraps a ModelResult: on success the inner Result goes to the continuation. On failure
        /// the alert uses the error's message, or falls back to the Result itself cast to a string.
        /// </summary>
        private void ModelActionCompleted(object modelResult, ObjectBlock success)
        {
            ModelResult result = (ModelResult)modelResult;
            if (ModelResult.Success.Equals(result.Status))
            {
                success(result.Result);
            }
            else
            {
                string message = result.GetMessageFromError();
                if (message == null)
                {
                    message = (string)result.Result;
                }
                
                ShowMessageForModelError(message);
            }
        }

        /// <summary>
        /// Same as the version above, but the error callback runs before the alert is shown.
        /// ViewDidAppear and the reset-on-fail save use it to undo state.
        /// </summary>
        private void ModelActionCompleted(object modelResult, ObjectBlock success, ExecutionBlock error)
        {
            ModelResult result = (ModelResult)modelResult;
            if (ModelResult.Success.Equals(result.Status))
            {
                success(result.Result);
            }
            else
            {
                error();
                string message = result.GetMessageFromError();
                if (message == null)
                {
                    message = (string)result.Result;
                }
                
                ShowMessageForModelError(message);
            }
        }

        /// <summary>
        /// Variant whose fallback is a fixed message supplied by the caller instead of the result
        /// payload.
        /// </summary>
        private void ModelActionCompleted(object modelResult, ObjectBlock success, string errorMessage)
        {
            ModelResult result = (ModelResult)modelResult;
            if (ModelResult.Success.Equals(result.Status))
            {
                success(result.Result);
            }
            else
            {
                string message = result.GetMessageFromError();
                if (message == null)
                {
                    message = errorMessage;
                }

                ShowMessageForModelError(message);
            }
        }

        /// <summary>
        /// The OnCompleted overloads wrap a continuation into the ObjectBlock form that model calls
        /// expect, picking the matching ModelActionCompleted variant.
        /// </summary>
        private ObjectBlock OnCompleted(ObjectBlock continuation)
        {
            return (object m) => ModelActionCompleted(m, continuation);
        }

        private ObjectBlock OnCompleted(ObjectBlock success, string errorMessage)
        {
            return (object m) => ModelActionCompleted(m, success, errorMessage);
        }

        private ObjectBlock OnCompleted(ObjectBlock success, ExecutionBlock error)
        {
            return (object m) => ModelActionCompleted(m, success, error);
        }

        private void ConnectionVerifiedSuccessfully()
        {
            string alertMessage = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VerifyingConnectionResultSuccessful);

            CPPopupManager.Alert(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Success), alertMessage, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done));
        }

        /// <summary>
        /// The localized template's {0} is replaced with the data source subtitle. Details are
        /// added after a blank line only when non-null, so passing null shows just the generic
        /// message.
        /// </summary>
        private void ShowMessageForModelError(string errorMessage)
        {
            string message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailedMessage);
            message = NativeStringUtility.Replace(message, "{0}", RPDatasourceHelper.GetSubtitleForDataSource(ContextId,_credentialsModel.Context.DataSource));

            string detailsMessage = errorMessage;
            if (detailsMessage != null)
            {
                message += "\n\n" + detailsMessage;
            }

            CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed), message, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok));
        }

        /// <summary>
        /// Linear scan that returns the first account whose Id equals the given id, or null when
        /// there is none. Every item must be an AccountMetadata.
        /// </summary>
        private AccountMetadata FindSelectedAccountById(CPList data, string credentialId)
        {
            for (int i = 0;i < data.Count; i++)
            {
                AccountMetadata account = (AccountMetadata)data[i];
                if (account.Id == credentialId)
                {
                    return account;
                }
            }

            return null;
        }

        /// <summary>
        /// Re-resolves the selection against the freshly loaded list, so the stored object is the
        /// same instance the grid rows hold. CellDataSet and CellClicked compare by reference. If
        /// the account no longer exists, for example after a delete, the selection becomes null and
        /// Done disables.
        /// </summary>
        private void SetMetadataForSelectedAccount()
        {
            if (_selectedCredentialId == null)
            {
                return;
            }
            _accountMetadata = FindSelectedAccountById(_accountsData, _selectedCredentialId);
            ValidateForm();
        }

        /// <summary>
        /// Reloads the accounts every time the view appears, including after returning from an add
        /// or edit screen, and DeleteAccount also calls this to refresh. The progress is hidden
        /// only after the provider metadata arrives. When either request fails, the progress is
        /// hidden and an alert is shown.
        /// </summary>
        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
            ShowProgress("", null);
            _credentialsModel.GetAccountsMetadata(OnCompleted(r =>
            {
                CPList data = (CPList) r;
                _accountsData = data;
                
                // Resolved before the grid is filled, so CellDataSet can mark the selected row
                // when LoadAccounts refreshes the grid.
                SetMetadataForSelectedAccount();

                var metadataClient = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, _credentialsModel.Context.DataSource);

                metadataClient.GetProviderMetadata(m =>
                {
                    LoadAccounts((ProviderMetadata)m);

                    HideProgress();
                }, e =>
                {
                    //failed to get metadata from service
                    HideProgress();
                    ShowMessageForModelError(null);
                });
                
            }, () => HideProgress()));
        }

        /// <summary>
        /// Turns the raw account list into grouped rows according to what the provider supports,
        /// then shows or hides the empty state. Must run after _accountsData is set. It also stores
        /// the provider metadata that AddButonClicked reads.
        /// </summary>
        private void LoadAccounts(ProviderMetadata metadata)
        {
            _providerMetadata = metadata;

            _supportsWindowsCurrentUserAuth = metadata.IsWindowsCurrentUserAuthenticationSupported;
            _supportsAnonymousAuth = metadata.IsAnonymousAuthenticationSupported;

            CPList groupedList = new CPList();
            for (int i = 0; i < _accountsData.Count; i++)
            {
                AccountMetadata accountMetadata = (AccountMetadata) _accountsData[i];
                GroupedAccountMetadata groupedAccountMetadata = null; 
                // The empty placeholder row appears only when anonymous or Windows current-user
                // authentication is possible. With Windows auth its group name is empty, so it
                // forms its own group apart from the other accounts.
                if (accountMetadata is EmptyAccountMetadata)
                {
                    if (!_supportsAnonymousAuth && !_supportsWindowsCurrentUserAuth)
                    {
                        continue;
                    }
                    
                    groupedAccountMetadata = new GroupedAccountMetadata();
                    groupedAccountMetadata.Account = accountMetadata;
                    groupedAccountMetadata.GroupName = _supportsWindowsCurrentUserAuth ? "" : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Accounts);
                }
                else if (accountMetadata.AccountType == AccountType.Generic && metadata.AllowsGenericAccountType ||
                         accountMetadata.AccountType == AccountType.AwsSignature &&
                         metadata.AllowsAwsAccountType ||
                         accountMetadata.AccountType == AccountType.TwoLeggedOAuth &&
                         metadata.AllowsTwoLeggedOAuthAccountType ||
                         accountMetadata.AccountType == AccountType.OAuth &&
                         metadata.AllowsOAuthAccountType)
                {
                    // There are some types of accounts for which we don't have an option to add, so dont' display them:
                    if (!RVCredentialsHelper.ShouldSkipAccount(accountMetadata))
                    {
                        groupedAccountMetadata = new GroupedAccountMetadata();
                        groupedAccountMetadata.Account = accountMetadata;
                        // With Windows auth available, real accounts go under the OrOtherAccount
                        // heading. Otherwise they go under Accounts. For example, Windows support
                        // plus two generic accounts gives one placeholder row in the unnamed group
                        // and two rows under OrOtherAccount.
                        groupedAccountMetadata.GroupName =
                            NativeEMLocalizeUtil.Localize(_supportsWindowsCurrentUserAuth
                                ? EMLocalizationKeys.OrOtherAccount
                                : EMLocalizationKeys.Accounts);
                    }
                }

                if (groupedAccountMetadata != null)
                {
                    groupedList.Add(groupedAccountMetadata);
                }
            }

            // The empty state counts as "no credentials" when nothing is listed or only the
            // placeholder is. For example, a list holding just the placeholder still shows it.
            if (groupedList.Count == 0 || (groupedList.Count == 1 && ((GroupedAccountMetadata)groupedList[0]).Account is EmptyAccountMetadata))
            {
                if (_emptyStateNoCredentials == null)
                {
                    // Created only once and hidden or shown afterwards. A layout is triggered
                    // because LayoutSubviews gives the grid a single row's height whenever this
                    // view exists.
                    _emptyStateNoCredentials = new CPEmptyStateView(ContextId, 
                        EMIcons.Icons().GetEmptyCredentialsIcon(), 
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmptyCredentials),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmptyCredentialsMessage));
                    _emptyStateNoCredentials.SetBackgroundColor(View.GetBackgroundColor());
                    _emptyStateNoCredentials.IconScale = 0.9;
                    View.AddSubview(_emptyStateNoCredentials);
                    TriggerLayout();
                }
                else
                {
                    _emptyStateNoCredentials.IsHidden = false;
                }
            }
            else
            {
                if (_emptyStateNoCredentials != null)
                {
                    _emptyStateNoCredentials.IsHidden = true;
                }
            }
            // Rows are split into sections by their GroupName property. The key is set before Data
            // so the new list is sectioned when the grid updates.
            _dsh.SectionKey = "GroupName";
            _dsh.Data = groupedList;
            _grid.UpdateData();
        }

        /// <summary>
        /// Stacks header, data source cell and grid from the top, with the button area pinned to
        /// the bottom only for existing data sources. Worked case: h = 800, header 100, data cell
        /// 80, buttons 60 leaves the grid 800 − 180 − 60 = 560.
        /// </summary>
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            // let's calculate button area height first so we can gave grid empty state view estate
            double contentPadding = CurrentTheme.ResolvePaddingForModalGridContent(w);
            double rowPadding = CurrentTheme.Padding20;
            double buttonHeight = 0;
            if (_existingDataSource)
            {
                _buttonArea.IsHidden = false;
                buttonHeight = _buttonArea.GetCalculatedHeight(w);
                MeasureView(_buttonArea, 0, h - buttonHeight, w, buttonHeight);
            }
            else
            {
                // With the buttons hidden, buttonHeight stays 0, so the grid or empty state
                // reaches the bottom edge.
                _buttonArea.IsHidden = true;
            }

            double y = 0;

            _navigationHeader.CalculateSizeToFit(w);
            double navigationHeaderHeight = _navigationHeader.GetCalculatedHeight();
            View.MeasureView(_navigationHeader, 0, y, w, navigationHeaderHeight);
            y += navigationHeaderHeight;

            double dataHeight = CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleExtraLarge).Height;
            View.MeasureView(_dataSourceCell, contentPadding, y, w - (2 * contentPadding), dataHeight);
            y += dataHeight;

            // Checks only that the empty state exists, not whether it is hidden. Once created, the
            // grid keeps one row plus padding and the empty state fills the rest.
            if (_emptyStateNoCredentials != null)
            {
                double gridHeight = _grid.RowHeight;
                View.MeasureView(_grid, contentPadding, y, w - 2 * contentPadding, gridHeight + rowPadding);
                y += gridHeight + rowPadding;
                View.MeasureView(_emptyStateNoCredentials, contentPadding, y, w - 2 * contentPadding, h - y - buttonHeight);
            }
            else
            {
                View.MeasureView(_grid, contentPadding, y, w - 2 * contentPadding, h - y - buttonHeight);
            }
        }

        #region callbacks

        /// <summary>
        /// Clicking the row already selected, which is the same object, does not save again. For a
        /// new data source a changed selection is saved at once. For an existing one it only
        /// enables Done.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            var credentialCell = (RPCredentialCell)cell;
            if(!ReferenceEquals(_accountMetadata,credentialCell.MetaData))
            {
                _accountMetadata = credentialCell.MetaData;
                if (!_existingDataSource)
                {
                    SaveAccountForDatasourceResetCellIfFail(credentialCell);
                }
            }

            // Keeps the id in step with the object, so the next reload in ViewDidAppear reselects
            // the same account.
            _selectedCredentialId = _accountMetadata == null ? null : _accountMetadata.Id;

            
            ValidateForm();
        }

        /// <summary>
        /// Done is enabled exactly when an account is selected. Layout is refreshed after every
        /// change.
        /// </summary>
        private void ValidateForm()
        {
            if (_accountMetadata == null)
            {
                _doneButton.Disable();
            }
            else
            {
                _doneButton.Enable();
            }
            TriggerLayout();
        }

        /// <summary>
        /// Called for each row as its data is bound. The row shows as selected when its account is
        /// the same instance as the current selection. The overflow menu is rebuilt with each bind
        /// and captures that row's account.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            GroupedAccountMetadata meta = (GroupedAccountMetadata) cell.Data;
            if (meta != null)
            {
                RPCredentialCell credentialCell = (RPCredentialCell) cell;
                credentialCell.SetAccountData(meta.Account, ReferenceEquals(_accountMetadata, meta.Account), _supportsWindowsCurrentUserAuth);

                credentialCell.OverflowClickedAction = o =>
                {
                    CPList actions = new CPList();
                    actions.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), null, obj =>
                    {
                        this.EditAccount(meta.Account);
                        return true;
                    }));

                    actions.Add(new CPPopupListItemSpacer(ContextId));

                    actions.Add(new CPPopupListDeleteItem(ContextId, EMIcons.Icons().GetTrashIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), null, obj =>
                    {
                        // The template's %@ is replaced with the account name. The account is
                        // deleted only after the user confirms.
                        CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteAccount), NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSureYouWantToDeleteX), "%@", meta.Account.Name), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), CurrentTheme.ErrorColor.Native, null, objec =>
                        {
                            this.DeleteAccount(meta.Account);
                        });
                        return true;
                    }));

                    CPPopupManager.ShowList(((CPGridViewItemCell) o).OverFlowButton, actions);
                };
            }
        }

        /// <summary>
        /// Returns no items. The overflow menu for these rows is built through
        /// OverflowClickedAction in CellDataSet.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            RPCredentialCell cell = new RPCredentialCell(ContextId, identifier);
            return cell;
        }

        /// <summary>
        /// Picks the editor by the account's runtime type. Any type not matched above is cast to
        /// GenericAccountMetadata. The arguments differ from the add paths only in the first flag,
        /// which is true here.
        /// </summary>
        private void EditAccount(AccountMetadata metadata)
        {
            IAccountManager accountManager = ServiceProvider.AccountManager(ContextId, _credentialsModel.Context.DataSource);
            ViewController vc;
            if (metadata is OAuthAccountMetadata)
            {
                vc = new RPAddNewOAuthCredentialViewController(ContextId, _credentialsModel, (OAuthAccountMetadata)metadata, _accountsData, accountManager, true, false, _onCompleted);
            }
            else if (metadata is AwsAccountMetadata)
            {
                vc = new RPAddNewAwsCredentialsViewController(ContextId, _credentialsModel, (AwsAccountMetadata)metadata, _accountsData, accountManager, true, false, _onCompleted);
            }
            else if (metadata is TwoLeggedOAuthAccountMetadata)
            {
                vc = new RPAddNewTwoLeggedOAuthCredentialsViewController(ContextId, _credentialsModel, (TwoLeggedOAuthAccountMetadata)metadata, _accountsData, accountManager, true,false, _onCompleted);
            }
            else
            {
                vc = new RPAddNewGenericCredentialsViewController(ContextId, _credentialsModel, (GenericAccountMetadata)(metadata),
                    _accountsData, accountManager, true, false, _onCompleted);
            }
            
            NavigationController.PushViewController(vc,true);
        }

        /// <summary>
        /// On success the whole load in ViewDidAppear runs again, which refreshes the list and
        /// drops the selection if the deleted account was chosen.
        /// </summary>
        private void DeleteAccount(AccountMetadata metadata)
        {
            _credentialsModel.DeleteAccount(metadata, r => {
                ModelResult result = (ModelResult) r;

                if (ModelResult.Success.Equals(result.Status))
                {
                    ViewDidAppear(false);

                    CPPopupManager.NotifyPositiveMessage(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SuccessfulDeleteAccount));
                }
                else
                {
                    CPPopupManager.NotifyErrorMessage(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FailedDeleteAccount));
                }
            });
            
        }
        #endregion

        /// <summary>
        /// Hides any overlay already shown first, so only one progress overlay is up at a time.
        /// </summary>
        private void ShowProgress(string message, ExecutionBlock cancelled)
        {
            if (_progressVisible)
            {
                HideProgress();
            }
            _progressVisible = true;
            ProgressHelper.ShowProgress(View, message, cancelled);
        }

        private void HideProgress()
        {
            _progressVisible = false;
            ProgressHelper.HideProgress(View);
        }

        private bool _progressVisible;
        private bool _progressCancelled;

        /// <summary>
        /// The flag is set before hiding, so SaveAccountForDataSource drops the result that arrives
        /// later.
        /// </summary>
        private void ProgressCanceled()
        {
            _progressCancelled = true;
            ProgressCompleted();
        }

        private void ProgressCompleted()
        {
            HideProgress();
        }

        private void SaveAccountStarted()
        {
            ShowProgress(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VerifyingCredentials), () => ProgressCanceled());
        }

        /// <summary>
        /// Notification entry point. The sender is a string action name compared by value with the
        /// two constants below, and any other name is ignored.
        /// </summary>
        public void ActionOccurred(object sender, object data)
        {
            string action = (string)sender;
            if (action == BackButtonClicked)
            {
                NavigationController.PopViewController(true);
            }
            else if (action == AddNewButtonClicked)
            {
                AddGenericCredential();
            }
        }

        public static string BackButtonClicked = "BackButtonClicked";

        public static string AddNewButtonClicked = "AddNewButtonClicked";

        /// <summary>
        /// Builds a menu with one entry per account type the provider allows. It needs
        /// _providerMetadata, which LoadAccounts sets. With exactly one entry, that entry's action
        /// runs at once with no menu. Otherwise the list opens below the button.
        /// </summary>
        public void AddButonClicked(CPViewBase view)
        {
            CPList dataList = new CPList();

            if (_providerMetadata.AllowsGenericAccountType)
            {
                CancellableObjectBlock genericAct = (o) =>
                {
                    AddGenericCredential();
                    return true;
                };
                dataList.Add(new CPPopupListItem(ContextId, (PathIcon)null, 0,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GenericCredential), false, null, genericAct));
            }
           
            if (_providerMetadata.AllowsOAuthAccountType)
            {
                CancellableObjectBlock oauthAct = (o) =>
                {
                    AddOAuthCredential();
                    return true;
                };
                dataList.Add(new CPPopupListItem(ContextId, (PathIcon)null, 0,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthCredential), false, null, oauthAct));
            }

            if (_providerMetadata.AllowsAwsAccountType)
            {
                CancellableObjectBlock awsAct = (o) =>
                {
                    AddAwsCredential();
                    return true;
                };
                dataList.Add(new CPPopupListItem(ContextId, (PathIcon)null, 0,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AwsCredential), false, null, awsAct));
            }

            if (_providerMetadata.AllowsTwoLeggedOAuthAccountType)
            {
                CancellableObjectBlock twoLeggedOAuthAct = (o) =>
                {
                    AddTwoLeggedOAuthCredential();
                    return true;
                };
                dataList.Add(new CPPopupListItem(ContextId, (PathIcon)null, 0,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuthCredential), false, null, twoLeggedOAuthAct));
            }

            if (dataList.Count == 1)
            {
                ((CPPopupListItem) dataList[0]).Action(null);
            }
            else
            {
                CPPopupManager.ShowList(view, view, dataList, CPPopupPosition.Below);
            }
        }
        
        /// <summary>
        /// Each Add path seeds a new account with the data source description. It passes the
        /// current list, the account manager and the completion block on to the pushed editor.
        /// </summary>
        private void AddGenericCredential()
        {
            BaseDataSource ds = _credentialsModel.Context.DataSource;
            string dsDescription = ds.Description;
            GenericAccountMetadata account = new GenericAccountMetadata(null, dsDescription, null, null);

            IAccountManager accountManager = ServiceProvider.AccountManager(ContextId, ds);

            RPAddNewGenericCredentialsViewController vc = new RPAddNewGenericCredentialsViewController(ContextId,
                _credentialsModel, account, _accountsData, accountManager, false, false, _onCompleted);

            NavigationController.PushViewController(vc, true);
        }

        private void AddAwsCredential()
        {
            BaseDataSource ds = _credentialsModel.Context.DataSource;
            string dsDescription = ds.Description;
            AwsAccountMetadata account = new AwsAccountMetadata(null, dsDescription, null, null);

            IAccountManager accountManager = ServiceProvider.AccountManager(ContextId, ds);

            RPAddNewAwsCredentialsViewController vc = new RPAddNewAwsCredentialsViewController(ContextId,
                _credentialsModel, account, _accountsData, accountManager, false, false, _onCompleted);

            NavigationController.PushViewController(vc, true);
        }

        private void AddTwoLeggedOAuthCredential()
        {
            BaseDataSource ds = _credentialsModel.Context.DataSource;
            string dsDescription = ds.Description;

            TwoLeggedOAuthAccountMetadata account = new TwoLeggedOAuthAccountMetadata(null,dsDescription,null);

            IAccountManager accountManager = ServiceProvider.AccountManager(ContextId, ds);

            RPAddNewTwoLeggedOAuthCredentialsViewController vc = new RPAddNewTwoLeggedOAuthCredentialsViewController(ContextId,
                _credentialsModel, account, _accountsData, accountManager,false, false, _onCompleted);

            NavigationController.PushViewController(vc, true);
        }

        private void AddOAuthCredential()
        {
            BaseDataSource ds = _credentialsModel.Context.DataSource;
            string dsDescription = ds.Description;
            OAuthAccountMetadata account = new OAuthAccountMetadata(null,dsDescription);

            IAccountManager accountManager = ServiceProvider.AccountManager(ContextId, ds);

            // Pre-fills the OAuth URLs before the editor is built, so the editor opens with them
            // set.
            LoadOAuthAccountDefaults(account, ds);
            RPAddNewOAuthCredentialViewController vc = new RPAddNewOAuthCredentialViewController(ContextId,
                _credentialsModel, account, _accountsData, accountManager, false, false, _onCompleted);

            NavigationController.PushViewController(vc, true);
        }

        /// <summary>
        /// Only providers recognized by SalesForceMarketingCloudProviderModel get authenticate and
        /// token URLs built from the data source. Any other provider's account is left unchanged.
        /// </summary>
        private void LoadOAuthAccountDefaults(OAuthAccountMetadata accountMetadata, BaseDataSource ds)
        {
            if (SalesForceMarketingCloudProviderModel.IsSalesForceMarketingCloud(ds.Provider))
            {
                accountMetadata.AuthenticateUrl = SalesForceMarketingCloudProviderModel.BuildOAuthAuthenticateUrl(ds);
                accountMetadata.TokenUrl = SalesForceMarketingCloudProviderModel.BuildOAuthTokenUrl(ds);
            }
        }
        
    }
}
