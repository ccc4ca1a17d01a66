/*
 * A base controller for a modal screen that browses data source metadata and reports the user's
 * choice. LoadSubviews builds three parts: a header with optional refresh and change-data-source
 * buttons, a grid fed by the helper the subclass returns, and a button area whose Done button
 * starts disabled until EnableDone runs. MetadataFilteredBlock routes a filter string into
 * FilterItems, which rebuilds the helper's Data from DataItems (or hands off to the tabbed helper
 * when groups exist), runs the optional Filter and redraws the grid. Done packs the metadata item
 * and the subclass's selections into a SelectedDataSourceItemInfo and passes it to the selection
 * callback, validating a public link first for providers that support one. Closing restores a
 * backed-up resource item if parameters were changed while editing.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.PlatformServices;
using DashboardModel = Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public abstract class RPBaseMetadataBrowserViewController : RPMetadataBrowserViewControllerBase
    {
        protected DashboardModel.BaseDataSource _resourceSource;
        private IMetadataProviderNativeClient _metadataClient;
        protected ObjectBlock _dataSourceItemSelected;
        protected ExecutionBlock _changeDataSourceClicked;

        protected CPModalHeaderLabel _navigationHeader;
        protected CPGridView _grid;

        protected MetadataBrowserBaseDSH _dsh;
        protected CPIconLabelButton _doneButton;
        private CPButtonAreaView _buttonArea;

        protected bool _isEditing;
        protected TaskHandle _currentDataRequest;
        protected bool _isCancelledRequest;
        ExecutionBlock _cancelBlock;

        protected readonly IDataClientFactory dataClientFactory;
        protected CPDictionary _groups;

        protected ObjectBlock MetadataFilteredBlock;

        /// <summary>
        /// Key under which metadata parameters are kept in the context's memory state manager;
        /// OnClose removes it.
        /// </summary>
        public static string MetadataParametersKeyName = "MetadataParameters";

        protected string _filterText;

        /// <summary>
        /// Keys in the metadata item's Properties. DataSpecReference and ResourceItemBackUp hold
        /// transient values that OnClose reads back. IsResourceItemChanged marks a changed resource
        /// item: its presence enables Done on appear, and it is removed once consumed or rolled
        /// back.
        /// </summary>
        public static string DataSpecReference = "DataSpecReference";
        public static string ResourceItemBackUp = "ResourceItemBackUp";
        public static string IsResourceItemChanged = "IsResourceItemParamsChanged";

        protected abstract MetadataBrowserBaseDSH GetMetadataBrowserDSH();

        public abstract string ScreenTitle { get; }
        public virtual string ScreenSubTitle
        {
            get
            {
                return Mode == DataSourceSelectorMode.Filter ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForFilter) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForVis);
            }
        }
        public abstract string PreviewTitle { get; }
        public abstract PathIcon PreviewTitleIcon { get; }

        protected CPList DataItems;

        /// <summary>
        /// Picks the subtitle in ScreenSubTitle and the title and icon in ViewDidLoad.
        /// </summary>
        public DataSourceSelectorMode Mode = DataSourceSelectorMode.Visualization;

        protected abstract DashboardModel.BaseDataSourceItem GetSelectedDataSourceItem();
        protected abstract DashboardModel.TabularDataSpec GetDataSpec();

        public RPBaseMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId,
            DashboardModel.BaseDataSource resourceSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected,
            ExecutionBlock changeDataSourceClicked)
            : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;
            _resourceSource = resourceSource;
            _metadataItem = metadataItem;
            _dataSourceItemSelected = dataSourceItemSelected;
            _changeDataSourceClicked = changeDataSourceClicked;
            _isEditing = isEditing;

            // The metadata client is created once, from the metadata item's data source, and
            // exposed through MetadataClient.
            _metadataClient = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, metadataItem.DataSource);

            MetadataFilteredBlock = new ObjectBlock((Object o) =>
            {
                MetadataGroupFiltering((String)o);
            });

            // Handed to the loading overlay in ShowInitLoadingProgress so that cancelling it runs
            // CancelCurrentRequest.
            this._cancelBlock = new ExecutionBlock(() =>
            {
                CancelCurrentRequest();
            });
        }

        protected CPList ApplyItemsFilter(CPList data)
        {
            // With no Filter the same list instance is returned, not a copy.
            if (Filter == null)
                return data;

            CPList listData = new CPList();

            for (int i = 0, len = data.Count; i < len; i++)
            {
                MetadataItem item = (MetadataItem)data[i];
                // Items lacking a DataSource or DataSourceItem are dropped instead of being passed
                // to Filter.
                if (item.DataSource != null && item.DataSourceItem != null && Filter(item.DataSource, _resourceSource, item.DataSourceItem))
                {
                    listData.Add(item);
                }
            }
            return listData;
        }
        /// <summary>
        /// Wraps ApplyItemsFilter as a block for the tabbed helper; with no Filter it returns an
        /// identity block.
        /// </summary>
        protected ObjectForObjectBlock FilterBlock()
        {
            if (Filter == null)
                return new ObjectForObjectBlock((Object data) => { return data; });

            return new ObjectForObjectBlock((Object data) =>
            {
                CPList actualdata = (CPList)data;
                return ApplyItemsFilter(actualdata);
            });
        }

        protected void ShowInitLoadingProgress()
        {
            ProgressHelper.ShowProgress(View, null, _cancelBlock, true, true);
        }

        protected bool IsRequestCancelled()
        {
            // When a request handle exists, its own state answers.
            if (this._currentDataRequest != null)
                return this._currentDataRequest.IsCancelled;

            // Without a handle the flag set by CancelCurrentRequest is consumed: the first check
            // after a cancel returns true and resets it, and later checks return false.
            if (this._isCancelledRequest)
            {
                this._isCancelledRequest = false;
                return true;
            }
            else
            {
                return false;
            }
        }

        private void CancelCurrentRequest()
        {
            ProgressHelper.HideProgress(View, false);

            if(_currentDataRequest != null)
                _currentDataRequest.Cancel();

            // The flag is set even without a handle, so callbacks that arrive later can detect the
            // cancel through IsRequestCancelled.
            _isCancelledRequest = true;

            // Cancelling also leaves the screen when there is a screen to go back to.
            if (HasBackButton())
            {
                BackClicked();
            }
        }

        void MetadataGroupFiltering(string filter)
        {
            _filterText = filter;
            // A null or empty filter counts as a reset, which restores the full list.
            if (_filterText == null || _filterText.Length == 0)
            {
                FilterItems(true);

            }
            else
            {
                FilterItems(false);
            }
        }

        protected virtual void FilterItems(bool reset)
        {
            // Scrolls to the top whenever groups exist or a search is applied; only a reset of a
            // flat list keeps its scroll position.
            if (_groups != null || !reset)
                _grid.ScrollTo(0, 0);

            if (_groups != null) {
                ((RPTabbedMetadataBrowserDSH)_dsh).FilterGroup(reset, _groups, _filterText, FilterBlock());
            }
            else
            {
                if (reset)
                {
                    _dsh.Data = ApplyItemsFilter(DataItems);
                }
                else
                {
                    // The search match runs first, then ApplyItemsFilter narrows the matches
                    // further.
                    CPList listItems = DataItems;
                    CPList filteredDataItems = new CPList();
                    for (int i = 0, count = listItems.Count; i < count; i++)
                    {
                        Object newItem = listItems[i];

                        if (MatchItemSearch(newItem))
                        {
                            filteredDataItems.Add(newItem);
                        }
                    }
                    _dsh.Data = ApplyItemsFilter(filteredDataItems);
                }

            }

            // Needed after every branch so the grid redraws with the new Data.
            _grid.UpdateData(true);
        }

        protected virtual bool MatchItemSearch(Object item)
        {
            // Only the display name is lower-cased before being checked for the filter text.
            return NativeStringUtility.Contains(((MetadataItem)item).DisplayName.ToLowerInvariant(), _filterText);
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

        protected override bool BackspaceCausesPop => true;

        public DashboardModel.BaseDataSource ResourceSource
        {
            get
            {
                return _resourceSource;
            }
        }

        public IMetadataProviderNativeClient MetadataClient
        {
            get
            {
                return _metadataClient;
            }
        }

        protected virtual bool HasBackButton() {
			// A back button is offered only when another controller sits below this one on the
			// navigation stack.
			return this.NavigationController.ViewControllers.Count > 1;
		}

        protected virtual bool HasButtonArea() {
            return true;
        }

        protected virtual bool HasRefreshButton() {
            return false;
        }

        protected virtual void RefreshData() {
        }

        public override void LoadSubviews()
		{
			base.LoadSubviews();

            // Stays null on the root screen, so no back action is passed to the header.
            PointExecutionBlock backBlock = null;

            if (HasBackButton())
            {
                backBlock = (double x, double y) =>
                {
                    BackClicked();
                };
            }

            CPList rightButtons = new CPList();
            if (HasRefreshButton()) {
                CPIconLabelButton refreshData = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium);
                refreshData.SetIcon(EMIcons.Icons().GetRefreshIcon());
                refreshData.AddClickHandler((x, y) =>
                {
                    RefreshData();
                });
                UIUtility.SetAccessibilityName(refreshData, "button_Refresh");
                rightButtons.Add(refreshData);
            }


            // The swap button needs both a change callback and the inherited _showChangeDataSource
            // flag.
            if (_changeDataSourceClicked != null && _showChangeDataSource)
            {
                CPIconLabelButton changeDataSource = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium);
                changeDataSource.SetIcon(EMIcons.Icons().GetSwapIcon());
                changeDataSource.AddClickHandler((x, y) =>
                {
                    _changeDataSourceClicked();
                });
                UIUtility.SetAccessibilityName(changeDataSource, "button_ChangeDataSource");
                rightButtons.Add(changeDataSource);

            }

			_navigationHeader = new CPModalHeaderLabel(ContextId, "descriptionCell", ScreenTitle, ScreenSubTitle, backBlock, rightButtons);
            _navigationHeader.ShowSeparator = true;
			View.AddSubview(_navigationHeader);

			_grid = new CPGridView(ContextId);
            _grid.SetTestingIdentifier("grid_MetadataBrowser");
            _grid.HeaderHeight = 0;
			_grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
			_grid.SelectionType = CPGridViewSelectionType.None;
            _grid.SetScrollBarVisiblitity(false, true);
			// The subclass supplies the helper; if it returns null the grid is added with no data
			// source.
			_dsh = GetMetadataBrowserDSH();
			if (_dsh != null)
			{
				// A changed expiration enables Done only while editing an existing item.
				_dsh.SetExpirationChangedBlock(() =>
                {
					if (this._isEditing)
					{
						EnableDone();
					}
				});

				if (this._isEditing)
				{
					// The params block is passed only while editing, and
					// GetResourceProviderParamsBlock may return null, in which case the helper
					// adds no action button.
					_dsh.SetChangeResourceProviderParamsBlock(GetResourceProviderParamsBlock());
				}

				_grid.SetDataSource(_dsh);
			}

			View.AddSubview(_grid);

            if (HasButtonArea())
            {
                _buttonArea = new CPButtonAreaView(ContextId);
                // The grid's height depends on the button area's height, so a size change there
                // triggers a new layout.
                _buttonArea.NotifySizeChangedBlock = () =>
                {
                    TriggerLayout();
                };
				View.AddSubview(_buttonArea);

                GetButtonAreaCustomButtonsPre(_buttonArea);

                _doneButton = _buttonArea.AddCenterButton(null, DoneButtonText, (double x, double y) =>
                {
                    // Progress is shown before the selection runs; the error paths hide it through
                    // HideProgress or StopAndPopUpError.
                    ProgressHelper.ShowProgress(View);
                    DatasourceItemSelected();
                }, CPIconButtonStyle.Primary);
                UIUtility.SetAccessibilityName(_doneButton, "button_LoadData");
                // Done starts disabled; EnableDone turns it on after a change, for example an
                // expiration edit or a returned parameter change.
                _doneButton.Disable();

                GetButtonAreaCustomButtonsPost(_buttonArea);
            }
        }

        protected virtual void GetButtonAreaCustomButtonsPre(CPButtonAreaView buttonArea) { }

        protected virtual void GetButtonAreaCustomButtonsPost(CPButtonAreaView buttonArea) { }

        ExecutionBlock GetResourceProviderParamsBlock()
        {
            // A params block exists only for a REST resource source whose metadata item's data
            // source is not REST. Its completion action goes back one screen.
            if (_resourceSource != null && _resourceSource.Provider.Equals(ProviderKeys.RESTProviderKey) && _metadataItem != null && _metadataItem.DataSource.Provider != ProviderKeys.RESTProviderKey)
                return RPRESTMetadataBrowserViewController.GetChangeParametersBlock(dataClientFactory, ContextId, _resourceSource, _metadataItem, View, NavigationController, _dataSourceItemSelected, _changeDataSourceClicked,
                    () =>
                    {
                        BackClicked();
                    });

            return null;
        }

        protected virtual string DoneButtonText
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectData);
            }
        }

		public void StopAndPopUpError(ReportPlusError error) {

			ProgressHelper.HideProgress(View, false);
			CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), error.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
		}

        public void HideProgress(){
			ProgressHelper.HideProgress(View, false);
        }

        protected virtual void DatasourceItemSelected()
        {
            RVOnboardingUtility.Utility(ContextId).TurnOffBubble(RVOnboardingBubbleType.SelectSheet);
            // Done stays disabled during the selection; only the link-validation error path
            // re-enables it here.
            _doneButton.Disable();
            SelectedDataSourceItemInfo dsiInfo = new SelectedDataSourceItemInfo();
            dsiInfo.DataSource = _metadataItem.DataSource;
            dsiInfo.ResourceSource = _resourceSource;
            dsiInfo.DataSourceItem = GetSelectedDataSourceItem();
            dsiInfo.DataSpec = GetDataSpec();
            // A changed resource item is copied into the selected item and the marker removed.
            // Without the marker, OnClose no longer restores the backup.
            if (_metadataItem.Properties.ContainsKey(IsResourceItemChanged))
            {
                dsiInfo.DataSourceItem.ResourceItem = _metadataItem.DataSourceItem.ResourceItem;
                _metadataItem.Properties.RemoveKey(IsResourceItemChanged);
            }
            dsiInfo.Expiration = _metadataItem.Expiration;
            dsiInfo.ProviderType = _metadataItem.ProviderType;
            dsiInfo.AllowAccess = _metadataItem.AllowAccess;
            // Server-side aggregation is copied only when there is a selected item and the
            // nullable value is set.
            if (dsiInfo.DataSourceItem != null && !NativeNullableUtility.IsNullBool(_metadataItem.ServerSideAggregation))
            {
                dsiInfo.DataSourceItem.Properties.SetBoolValue(ProviderKeys.ServerAggregationMode, NativeNullableUtility.UnwrapBool(_metadataItem.ServerSideAggregation));
            }
            dsiInfo.HasPreLoadSupport = _metadataItem.HasPreLoadSupport;

            // Providers with public-link support validate the item first. On success the validated
            // item replaces the selected one before the callback runs.
            if (_resourceSource != null && DataLayerUtility.HasPublicLinkSupport(_resourceSource.Provider, global::Reveal.Sdk.SdkUtility.IsEmbedded()))
			{
				RVUtility.Utility(ContextId).ValidateCloudFilePublicLink(_metadataItem.AllowAccess, _resourceSource, dsiInfo.DataSourceItem, (dsItem)=>
				{
                    dsiInfo.DataSourceItem = (DashboardModel.BaseDataSourceItem)dsItem;
                    _dataSourceItemSelected(dsiInfo);
                }, (error)=>
                {
						// On failure Done is re-enabled so the user can retry, and progress is
						// hidden only once the alert is dismissed.
						_doneButton.Enable();
						string errorMessage = RPUIUtility.GetErrorMessage(ContextId, error);
						CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), errorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, (o) =>
						{
                            this.HideProgress();
                        });
                });
			}
			else
			{
				_dataSourceItemSelected(dsiInfo);
			}

		}

		protected override bool HasTitleIcon
		{
			get
			{
				return true;
			}
		}

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            // Returning to this screen after a resource item change enables Done so the change can
            // be applied.
            if (_metadataItem.Properties.ContainsKey(IsResourceItemChanged))
            {
                EnableDone();
            }
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // Visualization and Filter modes get their own title and icon; any other mode gets the
            // data source title.
            if (Mode == DataSourceSelectorMode.Visualization)
            {
                TitleIcon = EMIcons.Icons().GetWidgetIcon();
                this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewVisualization);
            }
            else if (Mode == DataSourceSelectorMode.Filter)
            {
                TitleIcon = EMIcons.Icons().GetFilterOutlineIcon();
                this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilter);
            }
            else
            {
                TitleIcon = EMIcons.Icons().GetDatasourceIcon();
                this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VisualizationData);
            }

			// OnClose runs before Close, so rollback and cleanup happen while the screen still
			// exists.
			CPIconLabelButton closeButton = this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (double x, double y) =>
			{
				this.OnClose();
				this.Close();
            });
            UIUtility.SetAccessibilityName(closeButton, "dataSourceNavigator_button_close");
			this.AddRightBarButtonItem(closeButton);

            // The help button is added only outside embedded SDK use.
            if (!global::Reveal.Sdk.SdkUtility.IsEmbedded()) {
				_helpButton = this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), (double x, double y) =>
				{
					ShowHelp();
				});

				this.AddRightBarButtonItem(_helpButton);

			}

        }

        CPIconLabelButton _helpButton;

        void ShowHelp(){

            // Help shows the cloud sharing list for public-link providers, the spreadsheet list
            // for spreadsheets, and otherwise opens the help URL.
            if (_resourceSource != null && DataLayerUtility.HasPublicLinkSupport(_resourceSource.Provider, global::Reveal.Sdk.SdkUtility.IsEmbedded()))
			{
				CPPopupManager.ShowList(_helpButton, _helpButton, RVUtility.Utility(ContextId).GetCloudFilesSharingHelpList(IsSpreadSheet()), CPPopupPosition.BottomRight, new CPPopupHeader(ContextId,NativeEMLocalizeUtil.Localize(EMLocalizationKeys.HelpDataSource)));
			}
			else if (IsSpreadSheet()){
				CPPopupManager.ShowList(_helpButton, _helpButton, RVUtility.Utility(ContextId).GetSpreadhSheetHelpList(), CPPopupPosition.BottomRight, new CPPopupHeader(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.HelpDataSource)));
			}
			else {
				OpenHelp();
			}
        }

        protected virtual bool IsSpreadSheet() {
            return false;
        }

		protected virtual void OnClose()
		{
            // Rolls back an unconfirmed parameter change: the backed-up resource item is written
            // onto the referenced data spec's item and the marker is removed.
            if (_isEditing && _metadataItem.Properties.ContainsKey(IsResourceItemChanged))
            {
                ((DashboardModel.DataSpec)(DashboardModel.TabularDataSpec)_metadataItem.Properties.GetTransientValue(DataSpecReference)).DataSourceItem.ResourceItem = (DashboardModel.BaseDataSourceItem)_metadataItem.Properties.GetTransientValue(ResourceItemBackUp);
                _metadataItem.Properties.RemoveKey(IsResourceItemChanged);
            }
            // Stored metadata parameters are cleared on every close, edited or not.
            if (CPMemoryStateManager.Manager(ContextId).ContainsKey(MetadataParametersKeyName))
            {
                CPMemoryStateManager.Manager(ContextId).Remove(MetadataParametersKeyName);
            }
            if (CancelDialog != null)
            {
                CancelDialog();
            }
        }

        protected virtual void OpenHelp(){
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.NewDataSource);
        }

        protected virtual void EnableDone()
        {
            // Also recalculates the button area size and lays out again, since enabling can change
            // its height.
            _doneButton.Enable();
            _buttonArea.CalculateAndTriggerSizeChanged();

            TriggerLayout();

            if (!global::Reveal.Sdk.SdkUtility.IsEmbedded()) {
                // Outside embedded use, an onboarding bubble for sheet selection is registered;
                // DatasourceItemSelected turns it off.
                RVOnboardingUtility.Utility(ContextId).Register(RVOnboardingBubbleType.SelectSheet,()=>{ShowBubbleForSheets();});
            }
        }

        void ShowBubbleForSheets()
        {
            RPMetadataItemCell theCell = null;
            // Looks for the first visible metadata item cell in section 1, the first list section
            // after the description section 0.
            for (int i = 0; i < _grid.VisibleCellsPaths.Count; i++)
            {
                CPCellPath pp = (CPCellPath)_grid.VisibleCellsPaths[i];

                if (pp.SectionIndex == 1)
                {
                    CPGridViewCellBase curCell = _grid.CellAtPath(pp);
                    if (curCell != null && curCell is RPMetadataItemCell)
                    {
                        theCell = (RPMetadataItemCell)curCell;
                        break;
                    }
                }
            }

            if (theCell != null)
            {
                // Tapping the bubble clicks that cell's checkbox; if no such cell is visible, no
                // bubble is shown.
                RVOnboardingUtility.Utility(ContextId).ShowBubble(RVOnboardingBubbleType.SelectSheet, theCell.CheckBox, 0, ()=>
                {
                    theCell.CheckBox.TriggerClick();
                });
            }

        }

        public override void Unload()
        {
            base.Unload();
            // Unregisters the onboarding bubble so it does not outlive the screen.
            RVOnboardingUtility.Utility(ContextId).Unregister();
        }

        protected virtual void DisableDone()
        {
            _doneButton.Disable();

            TriggerLayout();
        }

		protected virtual double GetSubtitleHeight(){
			return this.CurrentTheme.LargeHitSize;
		}

        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            // Header at full width on top; grid inset by the modal padding on both sides and
            // filling the space down to the button area; button area pinned to the bottom.
            // Example: h=800, header 60, button area 80 puts the grid at y=60 with height 660.
            double modalPadding = this.CurrentTheme.ResolvePaddingForModalGridContent(w);

            double currY = 0;

			_navigationHeader.CalculateSizeToFit(w);
            double mh = _navigationHeader.GetCalculatedHeight();
			View.MeasureView(_navigationHeader, 0, currY, w, mh, 1);
            currY += mh;

            // Without a button area the grid runs to the bottom edge.
            double buttonAreaHeight = HasButtonArea() ? _buttonArea.GetCalculatedHeight(w) : 0;

			MeasureView(_grid, modalPadding, currY, w - (2 * modalPadding), h - buttonAreaHeight - currY);

            if (HasButtonArea())
            {
				MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);
            }
        }

        protected virtual bool IsMetadataItemSelected(MetadataItem metadataItem)
        {
            // Returns false when the current item has no data source item. Otherwise items match
            // by data source item Id.
            if (MetadataItem.DataSourceItem == null)
                return false;

            return metadataItem.DataSourceItem.Id == MetadataItem.DataSourceItem.Id;
        }
	}
}
