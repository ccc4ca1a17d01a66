/*
 * Builds a modal screen for creating or editing a data source, with a header, a settings grid and
 * a bottom button area holding a Continue button. The abstract controller fills the grid with a
 * name row and a credentials row, and gives subclasses hooks to add rows and react to events.
 * After the view appears it looks up the source's account. Setting credentials stores the account
 * and refreshes the grid. Continue checks for a duplicate source, verifies the account, loads the
 * root metadata item and hands it to the completion callback. Also defined here are the grid's
 * data helper, which decides which sections show headers, and a section header cell with an
 * optional action button and a required-field dot.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
namespace Infragistics
{
    /// <summary>
    /// Shared base for data source editors; subclasses supply the header texts and may override the
    /// row hooks and the credential and completion steps.
    /// </summary>
    public abstract class RPBaseDataSourceViewController : RPViewControllerBase, CPObjectDelegate
    {
        /// <summary>
        /// The model being edited: UserUpdatedDescription, UpdateDescription and CallOnComplete all
        /// write its Description directly.
        /// </summary>
        protected Infragistics.ReportPlus.DashboardModel.BaseDataSource _dataSource;
        /// <summary>
        /// Created once in the constructor for this context and source; GetMetadataItem reads it
        /// through MetadataClient.
        /// </summary>
        private IMetadataProviderNativeClient _metadataClient;
        protected ObjectBlock _onCompleted;
        /// <summary>
        /// Null until the lookup in ViewDidAppear or the credentials picker supplies one;
        /// EmptyCredentialsPicker sets it back to null, and ViewDidAppear fetches again only while
        /// it is null.
        /// </summary>
        protected AccountMetadata _account;
        /// <summary>
        /// Replaced by a fresh model each time SetCredential or DoneButtonPressed runs.
        /// </summary>
        protected SelectCredentialsForDatasource _credentials;
        /// <summary>
        /// Set to true by CallOnComplete, so later UpdateDescription calls stop renaming and later
        /// duplicate checks treat the source as existing.
        /// </summary>
        protected bool _isEditing;
        protected CPModalHeaderLabel _navigationHeader;
        protected CPGridView _grid;
        protected DataSourceBaseDSH _dsh;
        private CPIconLabelButton _doneButton;
        protected CPButtonAreaView _buttonArea;
        /// <summary>
        /// Set once the user types a name and never cleared here; UpdateDescription reads it before
        /// it suggests a name.
        /// </summary>
        protected bool _descriptionChanged;
        /// <summary>
        /// Read by SetupCredential to disable the credentials row; starts from
        /// ShouldEnableCredentialsPicker and changes through ToggleCredentialsPicker.
        /// </summary>
        protected bool _enableCreds;
        /// <summary>
        /// The sender string that ActionOccurred matches to open the credentials picker.
        /// </summary>
        public static String CredentialsPropertyName = "Credentials";
        /// <summary>
        /// _dataSource is assigned before the factory call that takes it.
        /// ShouldEnableCredentialsPicker is virtual and called from here, so an override runs
        /// before any derived constructor body and can't rely on fields set there.
        /// </summary>
        public RPBaseDataSourceViewController(String contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId)
        {
            this._dataSource = dataSource;
            this._isEditing = isEditing;
            this._onCompleted = onCompleted;
            this._metadataClient = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(this.ContextId, this._dataSource);
            this._enableCreds = this.ShouldEnableCredentialsPicker();
        }

        public abstract String HeaderTitle
        {
            get;

        }

        public abstract String HeaderSubTitle
        {
            get;

        }

        protected virtual bool HasNameProperty
        {
            get
            {
                return true;
            }

        }

        protected virtual bool HasCredentials
        {
            get
            {
                return true;
            }

        }

        protected int _rowIndexCredentialsSetting;
        /// <summary>
        /// Rebuilds the whole row list on each call. The name row comes first, then the rows from
        /// SetChildrenItems, then credentials, then the rows from SetSubSectionItems. For example,
        /// with a name row and two child rows, _rowIndexCredentialsSetting is 3 and the credentials
        /// row sits at index 3.
        /// </summary>
        protected virtual CPList ResolveGridItems()
        {
            CPList items = new CPList();
            if (this.HasNameProperty)
            {
                // The first callback passes the user's edit to UserUpdatedDescription; the second
                // fills the row through SetupDescription.
                RPEditorSettingsInfo nameInfo = RPEditorSettingsInfo.CreateProperty(this._dataSource.Description, "", RPEditorSettingsDisplayValueType.TitleInput, new ObjectBlock((object i) => 
                {
                    this.UserUpdatedDescription((RPEditorSettingsInfo)i);
                }
                ), new ObjectBlock((object i) => 
                {
                    this.SetupDescription((RPEditorSettingsInfo)i);
                }
                ));
                items.Add(nameInfo);
            }
            this.SetChildrenItems(items);
            // Taken before the credentials row is added, so it holds that row's index (or the list
            // length when there are no credentials).
            this._rowIndexCredentialsSetting = items.Count;
            if (this.HasCredentials)
            {
                // The first callback ignores its argument and opens the credentials picker.
                RPEditorSettingsInfo credentialsInfo = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Credentials), "", RPEditorSettingsDisplayValueType.Credential, new ObjectBlock((object i) => 
                {
                    this.SetCredential();
                }
                ), new ObjectBlock((object i) => 
                {
                    this.SetupCredential((RPEditorSettingsInfo)i);
                }
                ));
                items.Add(credentialsInfo);
            }

            this.SetSubSectionItems(items);
            return items;
        }

        protected virtual void SetSubSectionItems(CPList items)
        {
        }

        protected virtual void SetChildrenItems(CPList items)
        {
        }

        /// <summary>
        /// Needs _dsh and _grid, which LoadSubviews creates. It swaps in a new list, invalidates
        /// the helper's cached data, then reloads the grid, in that order.
        /// </summary>
        protected virtual void UpdateGrid()
        {
            this._dsh.Data = this.ResolveGridItems();
            this._dsh.InvalidateData();
            this._grid.UpdateData(true);
        }

        protected override CPViewBase InitialFocusElement
        {
            get
            {
                return this._grid;
            }

        }

        protected virtual void UserUpdatedDescription(RPEditorSettingsInfo info)
        {
            // Writes the typed name straight into the model and marks it user-chosen, so
            // UpdateDescription won't overwrite it on a new source.
            this._dataSource.Description = info.DisplayString;
            this._descriptionChanged = true;
        }

        protected virtual void SetupDescription(RPEditorSettingsInfo info)
        {
            // Reads the current description each time the row is set up, so a name set by
            // UpdateDescription or CallOnComplete appears after a refresh; the icon comes from the
            // provider's UI metadata.
            DatasourceUIMetadata metadata = DatasourceUIMetadataRegistry.Instance(this.ContextId).GetMetadataForProvider(this._dataSource.Provider);
            info.DisplayString = this._dataSource.Description;
            info.DisplayIcon = metadata.Icon;
        }

        protected virtual void SetupCredential(RPEditorSettingsInfo info)
        {
            // The credentials row is always marked required, and it is disabled unless
            // _enableCreds is true.
            info.AccountProvider = this._dataSource.Provider;
            info.Account = this._account;
            info.IsDisabled = !this._enableCreds;
            info.IsRequired = true;
        }

        /// <summary>
        /// Lets subclasses propose a name; the whole grid is reloaded so the name row shows it.
        /// </summary>
        protected void UpdateDescription(String description)
        {
            if (!this._isEditing)
            {
                // A new source only takes the suggested name while the user has not typed one or the
                // name is still null or empty; when editing, the existing name is never replaced
                // here.
                if (!this._descriptionChanged || this._dataSource.Description == null || this._dataSource.Description == "")
                {
                    this._dataSource.Description = description;
                    this._grid.UpdateData(true);
                }
            }
        }

        /// <summary>
        /// When info is given and cells are visible, it re-sets the data of every visible cell
        /// except the one holding info, so the row being edited is left alone. With null info or no
        /// visible cells, it rebuilds the list through UpdateGrid; UpdateAfterCredentialsSet passes
        /// null so the credentials row is rebuilt.
        /// </summary>
        protected void RefreshData(RPEditorSettingsInfo info)
        {
            CPList visiblePaths = this._grid.VisibleCellsPaths;
            if ((info != null) && visiblePaths.Count > 0)
            {
                for (int i = 0; i < visiblePaths.Count; i++)
                {
                    CPCellPath path = (CPCellPath)visiblePaths[i];
                    CPGridViewCellBase cell = this._grid.CellAtPath(path);
                    if (cell.Data != info)
                    {
                        // Assigning the same object goes through the Data setter again so the cell
                        // redisplays current values; it is not a no-op to remove.
                        cell.Data = cell.Data;
                    }
                }
            }
            else
            {
                this.UpdateGrid();
            }
        }

        protected override bool CustomNavBarExeperience
        {
            get
            {
                return true;
            }

        }

        protected override bool HideCustomBackButton
        {
            get
            {
                return true;
            }

        }

        protected override bool HasTitleIcon
        {
            get
            {
                return true;
            }

        }

        public Infragistics.ReportPlus.DashboardModel.BaseDataSource DataSource
        {
            get
            {
                return this._dataSource;
            }

        }

        public IMetadataProviderNativeClient MetadataClient
        {
            get
            {
                return this._metadataClient;
            }

        }

        /// <summary>
        /// Adds the header, the grid and the button area in that order. The Continue button starts
        /// disabled until a subclass calls EnableDone. The grid helper comes from GetDataSourceDSH
        /// and gets its rows before it is attached to the grid.
        /// </summary>
        public override void LoadSubviews()
        {
            base.LoadSubviews();

            // Passed to the header constructor; the same back action is set again below when this
            // screen is not the first in the navigation stack.
            PointExecutionBlock onBackPress = new PointExecutionBlock((x, y) =>
            {
                this.BackClicked();
            }
            );
            this._navigationHeader = new CPModalHeaderLabel(this.ContextId, "header", this.HeaderTitle, this.HeaderSubTitle, onBackPress);
            this._navigationHeader.ShowSeparator = true;
            this.View.AddSubview(this._navigationHeader);

            this._grid = new CPGridView(this.ContextId);
            this._grid.HeaderHeight = 0;
            this._grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1.0);
            this._grid.SelectionType = CPGridViewSelectionType.SelectionTypeNone;
            this._grid.SetScrollBarVisiblitity(false, true);

            UIUtility.SetAccessibilityName(this._grid, "grid_NewDataSourceDialog");

            this.View.AddSubview(this._grid);

            this._buttonArea = new CPButtonAreaView(this.ContextId);
            // When the button area changes size, layout runs again so the grid's height follows
            // it.
            this._buttonArea.NotifySizeChangedBlock = new ExecutionBlock(() =>
            {
                this.TriggerLayout();
            }
            );

            this.View.AddSubview(this._buttonArea);

            this._doneButton = this._buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueLabel), (x, y) =>
            {
                this.DoneButtonPressed();
            }
            , CPIconButtonStyle.IconButtonStyleLabelPrimary);
            this._doneButton.Disable();

            UIUtility.SetAccessibilityName(this._doneButton, "button_DataSurceEditor_Done");

            if (this.NavigationController.ViewControllers.Count > 1)
            {
                this._navigationHeader.SetBackPressedAction((x, y) =>
                {
                    this.BackClicked();
                }
                );
            }

            // Runs after _grid exists, because ResolveGridItems and later UpdateGrid calls go
            // through _dsh and _grid.
            this._dsh = this.GetDataSourceDSH();
            this._dsh.Data = this.ResolveGridItems();
            this._grid.SetDataSource(this._dsh);

        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // The title depends on whether an existing source is being edited.
            this.Title = this._isEditing ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditDataSource) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewDataSource);
            this.TitleIcon = EMIcons.Icons().GetWidgetIcon();

            CPIconLabelButton closeButton = this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) =>
            {
                this.Close();
            }
            );

            // Replaces the accessibility name given to the Continue button in LoadSubviews.
            UIUtility.SetAccessibilityName(this._doneButton, "button_DataSurceEditor_Action");
            UIUtility.SetAccessibilityName(closeButton, "button_DataSourceSelector_close");

            this.AddRightBarButtonItem(closeButton);

            CPIconLabelButton helpButton = this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), (x, y) =>
            {
                this.OpenHelp();
            }
            );
            this.AddRightBarButtonItem(helpButton);
        }

        /// <summary>
        /// Looks up an account only when none is set yet. On success the account is applied. On
        /// failure it falls back to GetDefaultAccountForDatasource, which returns null in this base
        /// class, so the grid stays unchanged.
        /// </summary>
        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            if (this._account == null)
            {
                ServiceProvider.AccountManager(this.ContextId, this._dataSource).GetAccount(this._dataSource, (a) =>
                {
                    this.UpdateAccount((AccountMetadata)a);
                }
                , (e) =>
                {
                    AccountMetadata account = this.GetDefaultAccountForDatasource();
                    if (account != null)
                    {
                        this.UpdateAccount(account);
                    }

                }
                );
            }
        }

        protected virtual AccountMetadata GetDefaultAccountForDatasource()
        {
            return null;
        }

        /// <summary>
        /// Hides progress before showing the alert, so the spinner shown by DoneButtonPressed
        /// doesn't stay up behind the error.
        /// </summary>
        protected void StopAndPopUpError(ReportPlusError error)
        {
            ProgressHelper.HideProgress(this.View, false);
            CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), error.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
        }

        /// <summary>
        /// Asks for the root item. For a single-item provider it fetches the children and passes on
        /// the first child, or shows an error if there are none; for other roots it passes the
        /// root. A plain MetadataItem is wrapped in a new root. For any other result type the
        /// handler is never called and no error is shown.
        /// </summary>
        protected virtual void GetMetadataItem(ObjectBlock successHandler)
        {
            this.MetadataClient.GetRoot(this._dataSource, (m) =>
            {
                DataSourceItemMetadataRoot root = new DataSourceItemMetadataRoot();
                if ((m is DataSourceItemMetadataRoot))
                {
                    root = (DataSourceItemMetadataRoot)m;
                    if (root.IsSingleItemProvider)
                    {
                        this.MetadataClient.GetChildren(this._dataSource, root, (children) =>
                        {
                            CPList childrenList = (CPList)children;
                            if (childrenList == null || childrenList.Count == 0)
                            {
                                this.StopAndPopUpError(new ReportPlusError("Unexpected empty result in getChildren"));
                            }
                            else
                            {
                                successHandler(childrenList[0]);
                            }
                        }
                        , (err) =>
                        {
                            this.StopAndPopUpError((ReportPlusError)err);
                        }
                        );
                        // Returning here stops the handler from also being called with the root.
                        return;
                    }
                    successHandler(root);
                }
                else if ((m is MetadataItem))
                {
                    root = new DataSourceItemMetadataRoot((MetadataItem)m);
                    successHandler(root);
                }
            }
            , (e) =>
            {
                this.StopAndPopUpError(e);
            }
            );
        }

        /// <summary>
        /// Override to supply a subclass of the helper; LoadSubviews calls it once.
        /// </summary>
        protected virtual DataSourceBaseDSH GetDataSourceDSH()
        {
            return new DataSourceBaseDSH(this.ContextId);
        }

        /// <summary>
        /// Layout runs again after the button's state changes; DisableDone does the same.
        /// </summary>
        protected void EnableDone()
        {
            this._doneButton.Enable();
            this.TriggerLayout();
        }

        protected void DisableDone()
        {
            this._doneButton.Disable();
            this.TriggerLayout();
        }

        /// <summary>
        /// Stacks the header at the top at its fitted height, pins the button area to the bottom,
        /// and gives the grid the space between, inset by gridPadding on each side. For example,
        /// with w=400, h=600, header 60, button area 80 and gridPadding 16, the grid sits at x=16,
        /// y=60 and is 368 by 460.
        /// </summary>
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            double gridPadding = this.CurrentTheme.ResolvePaddingForModalGridContent(w);
            double pad = this.CurrentTheme.ResolvePaddingForModal(w);
            double y = 0;
            this._navigationHeader.CalculateSizeToFit(w);
            double titleHeight = this._navigationHeader.GetCalculatedHeight();
            this.View.MeasureView(this._navigationHeader, 0, y, w, titleHeight);
            y += titleHeight;
            double buttonAreaHeight = this._buttonArea.GetCalculatedHeight(w);
            this.View.MeasureView(this._grid, gridPadding, y, w - 2 * gridPadding, h - y - buttonAreaHeight);
            this.View.MeasureView(this._buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);
        }

        /// <summary>
        /// Builds a new credentials model seeded with the current account, so the picker opens on
        /// that account.
        /// </summary>
        protected virtual void SetCredential()
        {
            this._credentials = this.CreateCredentialModel(this.DataSource);
            this._credentials.AccountMetadata = this._account;

            this.ShowSelectCredentialsViewController();
        }

        protected void ShowSelectCredentialsViewController()
        {
            // When the picker finishes, it is popped and the account chosen in _credentials is
            // applied.
            RVUtility.Utility(this.ContextId).ShowSelectCredentialsViewController(this.View, this.NavigationController, this._credentials, () =>
            {
                this.NavigationController.PopViewController(true);

                AccountMetadata accountToUpdate = this._credentials.AccountMetadata;
                this.UpdateAccount(accountToUpdate);

            }
            );

        }

        /// <summary>
        /// The single path for all three account sources: the lookup, the default account and the
        /// picker.
        /// </summary>
        private void UpdateAccount(AccountMetadata account)
        {
            this._account = account;
            this.UpdateAfterCredentialsSet();
        }

        /// <summary>
        /// The subclass hook runs before the grid is rebuilt, so any state it sets shows in the
        /// rebuilt rows.
        /// </summary>
        protected void UpdateAfterCredentialsSet()
        {
            this.CredentialsRecieved();
            this.RefreshData(null);
        }

        protected SelectCredentialsForDatasource CreateCredentialModel(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource)
        {
            IAccountManager accountManager = ServiceProvider.AccountManager(this.ContextId, datasource);
            return new SelectCredentialsForDatasource(this.ContextId, datasource, accountManager);
        }

        protected virtual void CredentialsRecieved()
        {
        }

        /// <summary>
        /// The sender is cast to string; only the credentials key is handled and any other sender
        /// is ignored.
        /// </summary>
        public virtual void ActionOccurred(object sender, object data)
        {
            if ((string)sender == RPBaseDataSourceViewController.CredentialsPropertyName)
            {
                this.SetCredential();
            }

        }

        /// <summary>
        /// When true, DoneButtonPressed skips the duplicate lookup entirely.
        /// </summary>
        public bool DisableDuplicateValidation
        {
            get;
            set;
        }

        /// <summary>
        /// Stops with an alert if another source matches. Otherwise it shows progress and verifies
        /// the current account. On success it continues to CallOnComplete, which hides progress
        /// after the metadata loads. On failure it hides progress here and shows an alert naming
        /// the source.
        /// </summary>
        protected virtual void DoneButtonPressed()
        {
            Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSourceDuplicated = this.DisableDuplicateValidation ? null : RVUtility.Utility(this.ContextId).GetDuplicatedDataSource(this._dataSource, this._isEditing);

            if (dataSourceDuplicated != null)
            {
                String message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DuplicatedDataSourceMessage);
                // {0} in the localized text is replaced by the matching source's name.
                message = NativeStringUtility.Replace(message, "{0}", dataSourceDuplicated.Description);
                CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), message, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                return;
            }
            else
            {
                this._credentials = this.CreateCredentialModel(this._dataSource);
                ProgressHelper.ShowProgress(this.View);
                this._credentials.VerifyAndSetAccount(this._account, (a) =>
                {
                    if (((ModelResult)a).Status == ModelResult.Success)
                    {
                        this.CallOnComplete(true);
                    }
                    else
                    {
                        ProgressHelper.HideProgress(this.View, false);
                        String message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailedMessage);
                        message = NativeStringUtility.Replace(message, "{0}", RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, this._dataSource));
                        CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed), message, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    }

                });
            }
        }

        /// <summary>
        /// callHideProgress lets callers that never showed progress skip hiding it. The source's
        /// description takes the item's display name when one exists. _isEditing is set after the
        /// callback, so a second Continue is checked as an edit.
        /// </summary>
        protected void CallOnComplete(bool callHideProgress)
        {
            this.GetMetadataItem((m) =>
            {
                if (callHideProgress)
                {
                    ProgressHelper.HideProgress(this.View, false);
                }

                MetadataBrowserItem item = new MetadataBrowserItem();
                item.DataSource = this._dataSource;
                item.DataSourceItemMetadata = new DataSourceItemMetadata((MetadataItem)m);

                if (item.DataSourceItemMetadata.DisplayName != null)
                {
                    // A null display name keeps the current description.
                    this._dataSource.Description = item.DataSourceItemMetadata.DisplayName;
                }
                this.OnCompleted(item);
                this._isEditing = true;
            }
            );
        }

        protected virtual void OnCompleted(MetadataBrowserItem metadataItem)
        {
            this._onCompleted(metadataItem);
        }

        /// <summary>
        /// The default of false leaves the credentials row disabled until
        /// ToggleCredentialsPicker(true) is called.
        /// </summary>
        protected virtual bool ShouldEnableCredentialsPicker()
        {
            return false;
        }

        /// <summary>
        /// Passing the row being edited means RefreshData updates every other visible row and
        /// leaves that one untouched.
        /// </summary>
        protected virtual void ToggleCredentialsPicker(bool enabled, RPEditorSettingsInfo info)
        {
            this._enableCreds = enabled;
            this.RefreshData(info);
        }

        /// <summary>
        /// Only clears the field and doesn't refresh the grid; the next ViewDidAppear will look up
        /// the account again.
        /// </summary>
        protected void EmptyCredentialsPicker()
        {
            this._account = null;
        }

        protected override bool BackspaceCausesPop
        {
            get
            {
                return true;
            }

        }

        /// <summary>
        /// Only the exact provider string "REST" opens the REST API help; every other provider
        /// opens the general new-source help.
        /// </summary>
        protected virtual void OpenHelp()
        {
            if (this.DataSource.Provider == "REST")
            {
                RVUtility.Utility(this.ContextId).OpenHelpUrl(RVHelpConstants.RestApi);
            }
            else
            {
                RVUtility.Utility(this.ContextId).OpenHelpUrl(RVHelpConstants.NewDataSource);
            }
        }
    }
    /// <summary>
    /// Grid data helper for these editors, with a pluggable rule for section headers.
    /// </summary>
    public class DataSourceBaseDSH : RPEditorSettingsDSH
    {
        public CancellableObjectBlock ShouldDisplayHeaderForSectionName
        {
            get;
            set;
        }

        public DataSourceBaseDSH(String contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Without a rule, every section except the first shows a header: section 0 shows none,
        /// sections 1 and up show one. With a rule, the rule is given the section's key and
        /// decides.
        /// </summary>
        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            if (this.ShouldDisplayHeaderForSectionName != null)
            {
                object data = base.ResolveSectionKey(section);
                return this.ShouldDisplayHeaderForSectionName(data);
            }

            return section != 0;
        }
    }
    /// <summary>
    /// Section header cell that can show a right-aligned action button and a filled dot in the
    /// error color after the title.
    /// </summary>
    public class RPGridViewRequiredSectionHeaderCell : CPGridViewItemSectionHeaderCell
    {
        public CPIconLabelButton ActionButton;
        private PathIconView _requiredIcon;
        public bool IsRequired;

        /// <summary>
        /// The dot is created once here; whether it shows is decided on each layout from
        /// IsRequired.
        /// </summary>
        public RPGridViewRequiredSectionHeaderCell(String contextId, String identifier) : base(contextId, CPTheme.ItemGuideStyleLarge, identifier)
        {
            this.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
            this.Font = this.CurrentTheme.MediumFont;
            this._requiredIcon = new PathIconView(this.ContextId);
            this._requiredIcon.OutlineOnly = false;
            this._requiredIcon.SetIcon(UIPathIcons.Icons().GetFilledCircleIcon());
            this._requiredIcon.SetIntColor(this.CurrentTheme.ErrorColorTextOnly.Color);
            this.ContentContainer.AddSubview(this._requiredIcon);
        }

        /// <summary>
        /// The button is created on the first call and reused after that; each call updates its
        /// icon and text and calls AddClickHandler again.
        /// </summary>
        public void SetHeaderAction(PathIcon icon, String text, ExecutionBlock actionBlock)
        {
            if (this.ActionButton == null)
            {
                this.ActionButton = new CPIconLabelButton(this.ContextId, this.SizingGuide.ButtonStyleName, CPIconButtonStyle.IconButtonStyleText);
                this.ContentContainer.AddSubview(this.ActionButton);
            }

            this.ActionButton.SetIcon(icon);
            this.ActionButton.SetText(text);

            this.ActionButton.AddClickHandler((x, y) =>
            {
                actionBlock();
            }
            );

            // Asks for a size update so layout runs again with the button in place.
            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Takes the text area and returns the width left for the text. With a button, the button
        /// is placed at the right edge, centered vertically, and the width shrinks by its width
        /// plus Padding10. For w=300 and a button 80 wide, the button starts at x+220. The required
        /// dot follows the text, and an over-long text width is capped so the dot stays within w.
        /// </summary>
        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            if (this.ActionButton != null)
            {
                this.ActionButton.CalculateSizeToFit();
                double actionButtonWidth = this.ActionButton.GetCalculatedWidth();
                double actionButtonHeight = this.ActionButton.GetCalculatedHeight();

                w = w - actionButtonWidth;

                this.ContentContainer.MeasureView(this.ActionButton, x + w, h / 2.0 - actionButtonHeight / 2.0, actionButtonWidth, actionButtonHeight, this.ResolveOpacity(1.0));
                w = w - this.CurrentTheme.Padding10;
            }

            if (this.IsRequired)
            {
                double textWidth = this.TextLabel.GetCalculatedWidth();
                double padding = this.CurrentTheme.Padding3;
                double diameter = this.CurrentTheme.Padding5;

                if ((textWidth + diameter + padding) > w)
                {
                    textWidth = w - diameter - padding;

                }

                this.ContentContainer.MeasureView(this._requiredIcon, x + textWidth + padding, h / 2.0 - diameter / 2.0, diameter, diameter, this.ResolveOpacity(this.RestOpacity, true));

                // Visibility is set on every layout, so a change to IsRequired takes effect at the
                // next layout.
                this._requiredIcon.IsHidden = false;

            }
            else
            {
                this._requiredIcon.IsHidden = true;
            }

            return w;
        }
    }
}
