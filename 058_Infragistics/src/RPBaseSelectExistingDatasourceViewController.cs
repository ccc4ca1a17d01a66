using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Model;
using Infragistics.ReportPlus.DataLayer.Metadata;
using ProviderKeys = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys;

using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Utility;

namespace Infragistics
{
	/// <summary>
	/// Represents the base views controller that lists existing datasources as well as supporting the adding of new datasources
	/// </summary>
	public abstract class RPBaseSelectExistingDatasourceViewController : RPViewControllerBase, CPGridViewCellSetupDelegate
	{
		/// <summary>
		/// Standard view
		/// </summary>
		protected CPViewBase _innerView;
		/// <summary>
		/// The gridview
		/// </summary>
		private CPDynamicColumnGridView _gridView;
		/// <summary>
		/// Empty state to display if nothing is in the grid
		/// </summary>
		private CPEmptyStateView _emptyState;
		/// <summary>
		/// Button to add datasource
		/// </summary>
		private CPIconLabelButton _addDatasourceButton;
		/// <summary>
		/// The datasource helper that schemas out the gridview
		/// </summary>
		private CPGridViewSingleFieldDynamicColumnDataSourceHelper _dsh;
		/// <summary>
		/// The datasource selected by the caller
		/// </summary>
		protected ObjectBlock _dataSourceItemSelected;
		/// <summary>
		/// Whether or not the empty state should be displayed
		/// </summary>
		protected bool _displayEmptyState;
		//* The search box above the grid
		protected CPSearchCell _searchCell;
		//Used for when we're pre-selecting a datasource on creating this objct
		protected string _preSelectedDataSourceId;
		//Used for SQL Server subsites
		protected string _preSelectedSubsiteId;
		//Used for when we're pre-selecting a datasource item on creating this objct
		protected BaseDataSourceItem _selectedDataSourceItem;
		//* The original gridview data source. This is used to restore the current result set once the search term is cleared.
		private CPList _originalGridData;
		//* Custom header that has a close button
		private CPModalHeaderLabel _header;
		//* Local session id
		private string _screenId;
		//* Used for whether or not to update existing datasource
		private Boolean _updateExisting;
		//* The providers of existing datasources
		protected CPList _existingProviders;
		//* Repesents the flow mode
		private DataSourceSelectorMode _mode;
		//* Represents the current dashboard
		private IDashboardDocument _dashboard;
		//* Represents the help button
		protected CPIconLabelButton _helpButton;
		//* Represents the data source explorer
		protected RVDataSourceExplorer _explorer;
		//* Represents the pre-selected mode navigation flag
		private Boolean preSelectedMode_alreadyNavigated = false;
		/// <summary>
		/// Represents the data client factory.
		/// </summary>
		private readonly IDataClientFactory dataClientFactory;

		protected abstract void ShowCloudLogin(string providerKey);
		protected abstract void AddDataSource(BaseDataSource dataSource);
		protected abstract void UpdateDataSource(BaseDataSource dataSource);
		protected abstract CPList CreateDataItems();
		protected abstract void DeleteProvider(ProviderBase provider, String subsiteId);

		/// <summary>
		/// Initializes a new instance of the <see cref="T:Infragistics.RPBaseSelectExistingDatasourceViewController"/> class.
		/// </summary>
		/// <param name="dataClientFactory">The data client factory to be used.</param>
		/// <param name="contextId"></param>
		/// <param name="dashboard">dashboard object</param>
		/// <param name="dataSourceItemSelected">The datasource selected by the caller</param>
		/// <param name="preselectedDatasourceId">An existing datasource to edit</param>
		/// <param name="preSelectedSubsiteId">The SQL Server subsite of the edited datasource</param>
		/// <param name="mode">The current flow mode</param>
		public RPBaseSelectExistingDatasourceViewController(IDataClientFactory dataClientFactory, string contextId, IDashboardDocument dashboard, ObjectBlock dataSourceItemSelected, string preselectedDatasourceId, string preSelectedSubsiteId, DataSourceSelectorMode mode) : base(contextId)
		{
			this.dataClientFactory = dataClientFactory;
			_dashboard = dashboard;
			// Existing providers are read once, at construction. Later changes are seen only
			// through CreateDataItems.
			_existingProviders = RPDatasourceHelper.GetExistingDatasources(contextId, dashboard);
			_dataSourceItemSelected = dataSourceItemSelected;
			_preSelectedDataSourceId = preselectedDatasourceId;
			_preSelectedSubsiteId = preSelectedSubsiteId;
			_updateExisting = false;
			_mode = mode;
			// LoadDependencies runs from the base constructor, so an override runs before the
			// subclass's own constructor body.
			LoadDependencies();

		}

		/// <summary>
		/// Provides an opportunity to intervene in the selection flow before something gets selected.
		/// </summary>
		/// <value>The provider validator block.</value>
		public BoolForObjectBlock ProviderValidatorBlock { get; set; }

		/// <summary>
		/// Resolves the view to be used before UI load
		/// </summary>
		/// <returns>The view.</returns>
		protected virtual CPViewBase ResolveView()
		{
			return View;
		}

		/// <summary>
		/// Loads any dependencies that will be used to configure the view
		/// </summary>
		protected virtual void LoadDependencies()
		{
			_screenId = NativeStringUtility.GenerateUID();
		}

		/// <summary>
		/// Ensures the explorer.
		/// </summary>
		/// <returns>The explorer.</returns>
		protected RVDataSourceExplorer EnsureExplorer()
		{
			if (_explorer == null)
			{
				InitExplorer();
			}
			return _explorer;
		}

		/// <summary>
		/// Inits the explorer.
		/// </summary>
		protected virtual void InitExplorer()
		{
			// The explorer is created lazily, on first use through EnsureExplorer, and takes the
			// view from ResolveView at that moment.
			_explorer = RVUtility.Utility(ContextId).CreateDataSourceExplorer(this.dataClientFactory, ResolveView(), _dashboard, _mode, _dataSourceItemSelected);
			_explorer.NavigationController = NavigationController;
			// The explorer decides whether the next save updates an existing data source or adds a
			// new one.
			_explorer.UpdateExistingBlock = new ExecutionBoolBlock((Boolean b) => { _updateExisting = b; return; });
		}

		/// <summary>
		/// Represents the dashboard
		/// </summary>
		/// <value>The dashboard.</value>
		protected IDashboardDocument Dashboard
		{
			get
			{
				return _dashboard;
			}
		}

		/// <summary>
		/// The datasource selected by the caller
		/// </summary>
		/// <value>The data source item selected.</value>
		protected ObjectBlock DataSourceItemSelected { get { return _dataSourceItemSelected; } }

		/// <summary>
		/// Gets the grid view.
		/// </summary>
		/// <value>The grid view.</value>
		protected CPDynamicColumnGridView GridView { get { return _gridView; } }

		/// <summary>
		/// Gets the datasource helper.
		/// </summary>
		/// <value>The datasource helper.</value>
		protected CPGridViewSingleFieldDynamicColumnDataSourceHelper Dsh { get { return _dsh; } }

		/// <summary>
		/// Gets a value indicating whether this instance can show help.
		/// </summary>
		/// <value><c>true</c> if it can show help; otherwise, <c>false</c>.</value>
		protected virtual Boolean CanShowHelp { get { return true; } }

		/// <summary>
		/// Gets a value indicating whether this instance can add datasource.
		/// </summary>
		/// <value><c>true</c> if this instance can add datasource; otherwise, <c>false</c>.</value>
		protected virtual Boolean CanAddDatasource { get { return true; } }

		/// <summary>
		/// Gets a value indicating whether this view controller should replace the modern UI navbar experience with a custom
		/// one. Interface customizations are an example where we might want to override this.
		/// One thing to remember is that modern UI is configured in this view controller class' ctor. You'll typically call
		/// base() within the override to ensure consistency.
		/// </summary>
		/// <value><c>true</c> if this instance uses custom modern UI; otherwise, <c>false</c>.</value>
		protected override Boolean CustomNavBarExeperience { get { return true; } }

		/// <summary>
		/// Gets a value indicating whether this instance has title icon.
		/// </summary>
		/// <value><c>true</c> if this instance has title icon; otherwise, <c>false</c>.</value>
		protected override Boolean HasTitleIcon { get { return true; } }

		/// <summary>
		/// Gets a value indicating whether this instance hides the custom back button.
		/// </summary>
		/// <value><c>true</c> if this instance hides custom back button; otherwise, <c>false</c>.</value>
		protected override Boolean HideCustomBackButton { get { return true; } }

		/// <summary>
		/// Resolves the localization key for the empty state title
		/// </summary>
		/// <value>The empty state title.</value>
		protected virtual string EmptyStateTitle { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataSources); } }

		/// <summary>
		/// Resolves the localization key for the empty state subtitle
		/// </summary>
		/// <value>The empty state sub title.</value>
		protected virtual string EmptyStateSubTitle { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataSourcesSubTitle); } }

		/// <summary>
		/// Contros how the escape key is handled
		/// </summary>
		/// <value>The escape key mode.</value>
		protected override EscapeKeyCloseMode EscapeKeyMode { get { return EscapeKeyCloseMode.ShallowClose; } }

		/// <summary>
		/// Whether this view supports virtual keyboard insets
		/// </summary>
		/// <value><c>true</c> if supports insets; otherwise, <c>false</c>.</value>
		protected override Boolean SupportsInsets { get { return true; } }

		/// <summary>
		/// Invoked when view insets need to be adjusted
		/// </summary>
		protected override void ViewInsetsChanged()
		{
			base.ViewInsetsChanged();
			// The grid's bottom inset follows the virtual keyboard, and the data is refreshed so
			// the last rows can still be scrolled into view.
			_gridView.Grid.GridBottomInset = BottomInset;
			_gridView.Grid.UpdateData(true);
		}

		/// <summary>
		/// Gets the inner view.
		/// </summary>
		/// <value>The inner view.</value>
		protected CPViewBase InnerView { get { return _innerView; } }

		/// <summary>
		/// Closes the view
		/// </summary>
		public override void Close()
		{
			// The metadata browser's parameters are dropped from the shared memory state on close,
			// so a later browser session does not pick them up.
			if (CPMemoryStateManager.Manager(ContextId).ContainsKey(RPBaseMetadataBrowserViewController.MetadataParametersKeyName))
			{
				CPMemoryStateManager.Manager(ContextId).Remove(RPBaseMetadataBrowserViewController.MetadataParametersKeyName);
			}
			base.Close();
		}

		/// <summary>
		/// Fired after view has loaded
		/// </summary>
		public override void ViewDidLoad()
		{
			base.ViewDidLoad();

			_innerView = new CPViewBase(ContextId);
			View.AddSubview(_innerView);

            // Create title
			if (_mode == DataSourceSelectorMode.AddNew)
			{
				this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewVisualization);
				this.TitleIcon = EMIcons.Icons().GetWidgetIcon();
			}
			else if (_mode == DataSourceSelectorMode.Edit)
			{
				this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditDataSource);
				this.TitleIcon = EMIcons.Icons().GetWidgetIcon();
			}
			else if (_mode == DataSourceSelectorMode.Blend)
			{
				this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataBlending);
				this.TitleIcon = EMIcons.Icons().GetDataBlendIcon();
			}
			else if (_mode == DataSourceSelectorMode.Filter)
			{
				this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilter);
				this.TitleIcon = EMIcons.Icons().GetFilterOutlineIcon();
			}

			// GetHeaderButtons creates _addDatasourceButton. It has to run before the
			// accessibility name is set on it and before the type popup is anchored to it.
			var headerButtons = GetHeaderButtons();

			PointExecutionBlock closeHandler = null;

			//* Hide top back button and use the left button on the header
			HidesBackButton = true;

			// Only Edit and Filter get a close handler on the header's left button. Other modes
			// pass null.
			if (_mode == DataSourceSelectorMode.Edit || _mode == DataSourceSelectorMode.Filter)
			{
				closeHandler = (x, y) => { BackClicked(); };
			}
			_header = new CPModalHeaderLabel(ContextId, "x", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataSourcePrimaryTitle), "", closeHandler, headerButtons);
			_header.ShowSeparator = true;
			_innerView.AddSubview(_header);
			// The helper must exist before the grid view is constructed with it below.
			_dsh = GetDataSourceHelper();
			ExecutionBlock btnHandler = null;
			if (this.CanAddDatasource)
			{
				btnHandler = () => { ShowAddNewDatasourceViewController(); };
			}
			_emptyState = new CPEmptyStateView(ContextId, btnHandler, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowMeHow), EMIcons.Icons().GetEmptyDataSourceIcon(), EmptyStateTitle, EmptyStateSubTitle, null, null);
			_emptyState.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			_emptyState.IsHidden = true;
			_emptyState.IconScale = 0.9;
			_innerView.AddSubview(_emptyState);
			_searchCell = new CPSearchCell(ContextId, "dsSearchCell", (s) => { ApplySearch(s); }, CPTheme.ItemGuideStyleMedium);
			_searchCell.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SearchByName));
			_searchCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

			_innerView.AddSubview(_searchCell);

			_gridView = new CPDynamicColumnGridView(_dsh);
			_gridView.IsModal = true;
			_innerView.AddSubview(_gridView);

			UIUtility.SetAccessibilityName(_gridView.Grid, "dataSourceSelector_");

			//* Add new header button
			CPIconLabelButton rightBarItemCancel = CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) => { Close(); });

			UIUtility.SetAccessibilityName(rightBarItemCancel, "button_DataSourceSelector_close");
			AddRightBarButtonItem(rightBarItemCancel);

			UIUtility.SetAccessibilityName(_addDatasourceButton, "button_DataSourceSelector_AddDataSource");
			if (CanShowHelp)
			{
				_helpButton = CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), (x, y) => { OpenHelp(); });
				AddRightBarButtonItem(_helpButton);
			}
		}

		/// <summary>
		/// Determines whether this instance is search box visible.
		/// </summary>
		/// <value><c>true</c> if this instance is search box visible; otherwise, <c>false</c>.</value>
		protected virtual Boolean IsSearchBoxVisible { get { return false; } }

		/// <summary>
		/// Resolves the header buttons.
		/// </summary>
		/// <returns>The header buttons.</returns>
		protected virtual CPList GetHeaderButtons()
		{
			CPList headerButtons = new CPList();
			_addDatasourceButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.TintedPillSmall);
			_addDatasourceButton.SetIcon(EMIcons.Icons().GetPlusIcon());
			_addDatasourceButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataSource));
			_addDatasourceButton.AddClickHandler((x, y) => { ShowAddNewDatasourceViewController(); });
			// The button is always added to the header and is hidden instead of left out when
			// adding is not allowed, so header layout and the popup anchor still have it.
			headerButtons.Add(_addDatasourceButton);
			if (!this.CanAddDatasource)
			{
				_addDatasourceButton.IsHidden = true;
			}
			return headerButtons;
		}

		/// <summary>
		/// Gets the gridview datasource helper
		/// </summary>
		/// <returns>The data source helper.</returns>
		protected virtual CPGridViewSingleFieldDynamicColumnDataSourceHelper GetDataSourceHelper()
		{
			CPGridViewSingleFieldDynamicColumnDataSourceHelper helper = new CPGridViewSingleFieldDynamicColumnDataSourceHelper(new CPGridViewColumnDefinition(ContextId, this, (identifier) => { return CreateCell(identifier); }));
			helper.SectionKey = "GroupName";
			helper.AlwaysDisplaySectionHeaders = true;
			helper.SectionSortType = CPSectionSortType.Alpha;
			helper.RowHeight = CurrentTheme.ExtraLargeHitSize;
			// Section headers are built from the section index, and sections are sorted
			// alphabetically by GroupName.
			helper.SectionHeaderCellGenerator = (g, path) => { return CreateSectionHeaderCell(g, path.SectionIndex); };
			return helper;
		}

		/// <summary>
		/// Fires after view appeared
		/// </summary>
		/// <param name="animated">If set to <c>true</c> animated.</param>
		public override void ViewDidAppear(Boolean animated)
		{
			base.ViewDidAppear(animated);

			if (_mode == DataSourceSelectorMode.PreSelectedDataSource)
			{
				// We need to find the datasource instance using the id
				CPList dataSources = _gridView.DataSourceHelper.Data;
				RPExistingProvider provider = null;
				RPSelectDatasourceCellData cellData = null;
				for (int i = 0; i < dataSources.Count; i++)
				{
					RPSelectDatasourceCellData current = (RPSelectDatasourceCellData)dataSources[i];

					// Every entry is scanned and the last match wins. An id that matches nothing
					// leaves provider null, which triggers the missing-datasource alert below.
					if (current.Provider is RPExistingProvider && _preSelectedDataSourceId == ((RPExistingProvider)current.Provider).DataSource.Id)
					{
						provider = (RPExistingProvider)current.Provider;
						cellData = current;
					}
				}
				if (provider == null)
				{
					CPPopupManager.Alert(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), "The Datasource is missing", NativeDataLayerLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, (o) => { this.Close(); });
					return;
				}

				// PreSelectedDataSource mode opens the explorer on the first appearance only. When
				// the view appears again (for example after navigating back), the user is warned
				// that blending only works with the same data source, then taken back into that
				// data source.
				if (preSelectedMode_alreadyNavigated)
				{
					CPPopupManager.Alert(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BlendingWithSameDatasourceOnly), "%@", DatasourceUIMetadata.GetProviderName(provider.DataSource.Provider)), NativeDataLayerLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, (o) => { EnsureExplorer().ExploreDataSource(cellData); });
					return;
				}
				preSelectedMode_alreadyNavigated = true;
				EnsureExplorer().ExploreDataSource(cellData);
			}
			else
			{
				//> Shows the sample data onboarding bubble on fully visible sample data cells
				CPList visibleCells = _gridView.Grid.VisibleCellsPaths;
				// Bubbles are registered only for sample-data cells whose bottom edge lies inside
				// the grid's height. Partially visible cells are skipped.
				for (int i = visibleCells.Count - 1; i >= 0; i--)
				{
					CPCellPath path = (CPCellPath)visibleCells[i];
					CPGridViewCellBase cell = _gridView.Grid.CellAtPath(path);
					if (cell.Data is RPSelectDatasourceCellData && ((RPSelectDatasourceCellData)cell.Data).GroupName.Equals(EMLocalizationKeys.SampleData) && cell.CurrentY + cell.CurrentHeight <= _gridView.CurrentHeight)
					{
						RVOnboardingUtility.Utility(ContextId).RegisterAndShowBubble(RVOnboardingBubbleType.SampleData, cell, NativeUIUtility.Utility().Densify(275), () => { CellClicked(cell); });
					}
				}
			}
		}

		/// <summary>
		/// Inside this implementation, any additional unloading should occur
		/// before calling super() for best flow
		/// </summary>
		public override void Unload()
		{
			base.Unload();
		}

		/// <summary>
		/// Opens the help documentation
		/// </summary>
		protected virtual void OpenHelp()
		{
		}

		/// <summary>
		/// Handles the add datasource button
		/// </summary>
		private void ShowAddNewDatasourceViewController()
		{
			// Log it to the analytics
			RVAnalyticsUtility.Instance(ContextId).LogAddedDataSource();
			RVOnboardingUtility.Utility(ContextId).TurnOffBubble(RVOnboardingBubbleType.SampleData);
			ShowDatasourceTypeSelector();
		}

		/// <summary>
		/// Gets the supported data source providers.
		/// </summary>
		/// <returns>The supported providers.</returns>
		protected virtual CPList GetSupportedProviders() {
			return RPDatasourceHelper.GetSupportedProviders(ContextId);
		}

		/// <summary>
		/// Shows the supported data source types
		/// </summary>
		protected virtual void ShowDatasourceTypeSelector()
		{
			// popupId is captured by the item block and is assigned only after ShowList returns.
			// The block runs on a later tap, so by then it closes the right popup.
			String popupId = null;
			CPList supportedProviders = GetSupportedProviders();
			//Slingshot requires authentication and API keys, which we don't want to expose to customers yet
			supportedProviders.Remove(ProviderKeys.SlingshotAnalyticsProviderKey);
			//Get ProviderMetadata for each datasource
			CPList providers = new CPList();
			for (int i = 0; i < supportedProviders.Count; i++)
			{
				providers.Add(DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider((String)supportedProviders[i]));
			}
			// The type list is sorted alphabetically by localized title, so the order follows the
			// current language.
			providers = NativeSortUtility.SortListAlpha(new CPPropertySortConverter("LocalizedTitle"), providers, true);
			//Create popup items
			CPList popupItems = new CPList();
			CancellableObjectBlock listPopupBlock = (o) =>
			{
				// The list popup is closed before the new data source flow starts, so it does not
				// stay above the pushed screen.
				CPPopupManager.Manager(ContextId).ClosePopup(popupId, false);
				CreateNewDataSource((String)o);
				return true;
			};
			for (int i = 0; i < providers.Count; i++)
			{
				DatasourceUIMetadata md = ((DatasourceUIMetadata)providers[i]);
				CPPopupListItem item = new CPPopupListItem(ContextId, md.Icon, md.LocalizedTitle, md.ProviderKey, listPopupBlock);
				popupItems.Add(item);
			}
			popupId = CPPopupManager.ShowList(_addDatasourceButton, _addDatasourceButton, popupItems, CPPopupPosition.Below);
		}

		/// <summary>
		/// Creates the new data source data source.
		/// </summary>
		/// <param name="providerKey">Provider key.</param>
		public virtual void CreateNewDataSource(String providerKey)
		{
			DatasourceUIMetadata md = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(providerKey);
			if (md != null)
			{
				OnCreateNewItemSelected(md);
			}
		}

		/// <summary>
		/// Actions to be performed when a selected datasource (by item) is chosen
		/// </summary>
		/// <param name="item">Item.</param>
		protected void OnCreateNewItemSelected(DatasourceUIMetadata item)
		{
			if (!item.HasCustomAddScreen)
			{
				ShowCloudLogin(item.ProviderKey);
				return;
			}

			//Create the data source instance
			BaseDataSource datasource = RVDataSourceExplorer.NewDataSource(item.ProviderKey);

			//Create Object Block
			ObjectBlock callback = (r) =>
			{
				//Handle SharePoint's weird callback
				if (datasource.Provider == ProviderKeys.SharepointProviderKey)
				{
					if (r is MetadataBrowserItem)
					{
						MetadataBrowserItem element = (MetadataBrowserItem)r;
						AddDataSource(element.DataSource);
					}
					else if (r is string)
					{
						ShowCloudLogin((String)r);
					}
					return;
				}

				// Every provider other than SharePoint is expected to pass a MetadataBrowserItem
				// here, and the cast throws otherwise.
				MetadataBrowserItem browserItem = (MetadataBrowserItem)r;

				// For Azure Analysis Services the result is added as a subsite instead of going
				// through add or update, whatever _updateExisting holds.
				if (item.ProviderKey == ProviderKeys.AzureAnalysisServicesKey) {
					this.AddAzureASSubsite (browserItem);
				} else if (_updateExisting) {
					this.UpdateDataSource (browserItem.DataSource);
				} else {
					this.AddDataSource(browserItem.DataSource);
				}
				// After the first callback the data source exists, so any later callback from the
				// same flow updates it instead of adding a duplicate. The explorer can also change
				// this flag through UpdateExistingBlock.
				_updateExisting = true;
				this.EnsureExplorer ().ShowMetadataBrowser (browserItem);
			};
			// A null controller means the explorer has no screen for this provider, and nothing is
			// pushed.
			ViewControllerBase vc = EnsureExplorer().ResolveDataSourceViewController(datasource, false, callback);
			if (vc != null)
			{
				ShowViewController(vc);
			}
		}

		/// <summary>
		/// Adds the azure as subsite.
		/// </summary>
		/// <param name="browserItem">Browser item.</param>
		protected virtual void AddAzureASSubsite(MetadataBrowserItem browserItem) {
		}

		protected virtual void ShowViewController(ViewControllerBase vc)
		{
			NavigationController.PushViewController(vc, true);
		}

		protected virtual CPViewController GetCloudLoginViewController(String datasourceId, CloudProviderType cloudProviderType, String resource, ObjectBlock callback)
		{
			return RPDatasourceHelper.GetCloudLoginViewController(ContextId, datasourceId, cloudProviderType, resource, callback);
		}

		protected virtual void NotifyDataSourceCreated(BaseDataSource ds)
		{
		}

		protected void DataSourcesChanged()
		{
			InvalidateData();
		}

		protected RPDatasourceCell CreateCell(String identifier)
		{
			return new RPDatasourceCell(ContextId, identifier);
		}

		/// <summary>
		/// Updates the datasources.
		/// </summary>
		protected virtual void UpdateDatasources()
		{
			// The unfiltered list is kept so that clearing the search restores it without
			// rebuilding the items.
			_originalGridData = CreateDataItems();
			_gridView.SetData(_originalGridData);
		}

		/// <summary>
		/// Filters down the list of data sources that should be displayed given an optional search term.
		/// </summary>
		protected void ApplySearch(String searchTerm)
		{
			// A blank term, including whitespace only, shows the full list again.
			if (CPStringUtility.IsBlank(searchTerm))
			{
				this._gridView.SetData(this._originalGridData);
			}
			else
			{
				this._gridView.SetData(FilterDataSources(this._originalGridData, searchTerm));
			}
		}

		/// <summary>
		/// Given a list of data sources, filters them down using a case insensitive search term.
		/// </summary>
		private static CPList FilterDataSources(CPList data, String searchTerm)
		{
			// Null or empty data is returned as is, so a null list stays null instead of becoming
			// an empty list.
			Int32 count = data == null ? 0 : data.Count;
			if (count == 0)
			{
				return data;
			}
			// The term and each text are lowercased with the invariant culture, so matching does
			// not depend on the user's locale. "SQL" matches "My sql db", for example.
			String lowercaseTerm = searchTerm.ToLowerInvariant();
			CPList results = new CPList();
			for (Int32 i = 0; i < count; i++)
			{
				RPSelectDatasourceCellData itemData = (RPSelectDatasourceCellData)data[i];
				String title = itemData.TitleText;
				String subTitle = itemData.SubTitleText;
				// An item is kept when either its title or its subtitle contains the term. A null
				// title or subtitle never matches.
				if (MatchesSearchTerm(title, lowercaseTerm) || MatchesSearchTerm(subTitle, lowercaseTerm))
				{
					results.Add(itemData);
				}
			}
			return results;
		}

		/// <summary>
		/// Whether the given text contains the lowercase search term, ignoring case.
		/// </summary>
		private static Boolean MatchesSearchTerm(String text, String lowercaseTerm)
		{
			if (text == null)
			{
				return false;
			}
			return NativeStringUtility.Contains(text.ToLowerInvariant(), lowercaseTerm);
		}

		/// <summary>
		/// Whether or not the empty state should be displayed (placeholder image, text and refresh button) or the datasources
		///  to edit/remove will show up.
		/// </summary>
		protected virtual Boolean ShouldEmptyStateBeDisplayed(CPList data)
		{
			// A list with exactly one entry counts as empty here, so the empty state shows even
			// when the grid holds that single item. Subclasses override this when their data items
			// follow a different rule.
			return data.Count == 1;
		}

		protected void DataUpdated(CPList data)
		{
			_displayEmptyState = ShouldEmptyStateBeDisplayed(data);
			// The search box needs two conditions: the subclass opts in through
			// IsSearchBoxVisible, and there are at least two items. With 0 or 1 item it stays
			// hidden and search is not enabled.
			_searchCell.IsHidden = !IsSearchBoxVisible || data.Count < 2;
			if (!_searchCell.IsHidden)
			{
				_searchCell.EnableSearch();
			}
		}

		protected CPGridViewItemExpandableCell CreateSectionHeaderCell(CPGridView grid, Int32 section)
		{
			// Cells are reused by identifier. Styling is applied only when a cell is first
			// created, and the text is set on every call.
			CPGridViewItemExpandableCell cell = (CPGridViewItemExpandableCell)grid.DequeueReusableCellWithIdentifier("sectionHeader");
			if (cell == null)
			{
				cell = new CPGridViewItemExpandableCell(ContextId, CPTheme.ItemGuideStyleLarge, "sectionHeader");
				cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
				cell.Font = CurrentTheme.MediumFont;
				cell.AutoExpandCollapseSection = true;
				cell.SetCornerRadius(0);
			}

			String sectionKey = _gridView.DataSourceHelper.ResolveSectionKey(section);
			if (sectionKey != null)
			{
				// Check if the section key is a provider key and do the correct text for the provider cell
				String providerName = RVProviderGroupHelper.GetLocalizationKey(sectionKey);
				if (providerName != null)
				{
					sectionKey = providerName;
				}
				cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(sectionKey));
				UIUtility.SetAccessibilityName(cell, "sectionHeader_", sectionKey);
			}

			cell.LayoutCell();
			return cell;
		}

		/// <summary>
		/// Fired when the layout needs to occur
		/// </summary>
		/// <param name="w">The width.</param>
		/// <param name="h">The height.</param>
		public override void LayoutSubviews(Double w, Double h)
		{
			base.LayoutSubviews(w, h);
			Double y = 0;

			//* Measure the header
			_header.CalculateSizeToFit(w);
			Double headerH = _header.GetCalculatedHeight();
			_innerView.MeasureView(_header, 0, y, w, headerH);
			y += headerH;

			if (_displayEmptyState)
			{
				// In the empty state the grid can still hold a leading item. The grid gets two
				// rows of height, but y advances only one row plus LargeHitSize, so the empty
				// state view starts just below the first row.
				if (_dsh.Data != null && _dsh.Data.Count > 0)
				{
					//Measure custom datasource item
					_innerView.MeasureView(_gridView, 0, y, w, _dsh.RowHeight * 2);

					// Space in between the datasource item and the empty state view
					y += _dsh.RowHeight + CurrentTheme.LargeHitSize;
				}

				//Measure the empty state
				_innerView.MeasureView(_emptyState, 0, y, w, h - y);
			}
			else
			{
				if (!_searchCell.IsHidden)
				{
					// The search box is inset by 57 density-adjusted units on each side. With w =
					// 400 and a density of 1, it is 286 wide at x = 57.
					Double hInset = NativeUIUtility.Utility().Densify(57);
					y += CurrentTheme.Padding20;
					_innerView.MeasureView(_searchCell, hInset, y, w - 2 * hInset, CurrentTheme.MediumHitSize);
					y += CurrentTheme.MediumHitSize;
				}
				_innerView.MeasureView(_gridView, 0, y, w, h - y);
			}

			// The grid is hidden whenever there is no data, even outside the empty state.
			_gridView.IsHidden = _dsh.Data == null || _dsh.Data.Count == 0;
			_emptyState.IsHidden = !_displayEmptyState;

			//Measure the big view itself
			View.MeasureView(_innerView, 0, 0, w, h);
		}

		/// <summary>
		/// Provider key depending on provider instance
		/// </summary>
		/// <returns>The key.</returns>
		/// <param name="contextId">Context identifier.</param>
		/// <param name="providerBase">Provider base.</param>
		protected static String ProviderKey(String contextId, ProviderBase providerBase)
		{
			// Existing providers carry their own data source's key. Other providers are mapped
			// from their cloud provider type.
			if (providerBase is RPExistingProvider)
			{
				return ((RPExistingProvider)providerBase).DataSource.Provider;
			}
			else
			{
				return RPDatasourceHelper.GetProviderFromCloudProviderType(contextId, providerBase.Provider);
			}
		}

		/// <summary>
		/// Fires when a cell is clicked
		/// </summary>
		/// <param name="cell">The cell.</param>
		public virtual void CellClicked(CPGridViewCellBase cell)
		{
			RVOnboardingUtility.Utility(ContextId).TurnOffBubble(RVOnboardingBubbleType.SampleData);
			// Cells without data, such as spacer cells, only turn off the onboarding bubble.
			if (cell.Data == null)
			{
				return;
			}
			RPSelectDatasourceCellData data = (RPSelectDatasourceCellData)cell.Data;
			ProviderBase provider = data.Provider;
			CPList providerMetadata = new CPList();
			// The validator gets a list of two entries in fixed order: the provider key first,
			// then this view. Returning false cancels the navigation.
			providerMetadata.Add(ProviderKey(ContextId, provider));
			providerMetadata.Add(this.View);
			//* Optional callback
			if (ProviderValidatorBlock != null && !ProviderValidatorBlock(providerMetadata))
			{
				return;
			}
			EnsureExplorer().ExploreDataSource(data);
		}

		/// <summary>
		/// Resolves the overflow items for each cell on the grid
		/// </summary>
		/// <returns>The cell overflow items.</returns>
		/// <param name="cell">Cell.</param>
		public virtual CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			CPList items = new CPList();
			RPSelectDatasourceCellData cellData = (RPSelectDatasourceCellData)cell.Data;
			ProviderBase provider = cellData.Provider;
			if (CanEditProvider(provider, cellData.SubsiteId))
			{
				CPPopupListItem editItem = new CPPopupListItem(ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), provider, (o) =>
					{
						String sb = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditDataSourceMessage);
						sb = NativeStringUtility.Replace(sb, "\\n", "\n");
						CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSure), sb, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.YesContinue), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoCancel), CurrentTheme.AccentColor.Native, null, (p) =>
							{
								// The edit action is available only when CanEditProvider holds,
								// which requires an RPExistingProvider, so this cast relies on
								// that check.
								EditDataSource(((RPExistingProvider)provider).DataSource);
							});
						return true;
					});
				items.Add(editItem.WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));
			}
			// The spacer is added only when an edit item precedes it, so it separates edit from
			// delete.
			if (items.Count > 0)
			{
				items.Add(new CPPopupListItemSpacer(ContextId));
			}
			if (CanDeleteProvider(provider, cellData.SubsiteId))
			{
				//* Delete and join
				items.Add(new CPPopupListDeleteItem(ContextId, EMIcons.Icons().GetTrashIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), provider, (o) =>
					{
						CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteDatasource), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSure), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), CurrentTheme.ErrorColor.Native, o, (x) =>
							{
								// The provider comes back as the popup's payload. The subsite id
								// comes from the cell captured when the menu was built.
								DeleteProvider((ProviderBase)x, cellData.SubsiteId);
							});
						return true;
					}).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDeleteAndJoin));
			}
			return items;
		}

		/// <summary>
		/// Standard data source edit metadata browser view controllers count
		/// </summary>
		/// <returns>The datasource views count.</returns>
		/// <param name="datasource">Datasource.</param>
		private Int32 CountDataSourceViews(BaseDataSource datasource)
		{
			if (datasource != null && datasource.Provider == ProviderKeys.AthenaProviderKey) {
				return 2;
			} else {
				return 1;
			}
		}

		/// <summary>
		/// Shows the edit data source UI
		/// </summary>
		/// <param name="datasource"></param>
		protected void EditDataSource(BaseDataSource datasource)
		{
			ViewControllerBase vc = EnsureExplorer().ResolveDataSourceViewController(datasource, true, (r) =>
			{
				// The edit flow pushed one screen per expected view: 2 for Athena, 1 otherwise.
				// All but the last are popped without animation, and the final pop is animated, so
				// the user sees a single transition back.
				Int32 expectedViewsCount = CountDataSourceViews(datasource);
				for (var i = 0; i < expectedViewsCount - 1; i++) {
					NavigationController.PopViewController (false);
				}
				NavigationController.PopViewController(true);
				var browserItem = (MetadataBrowserItem)r;
				UpdateDataSource(browserItem.DataSource);
			});
			if (vc != null)
			{
				NavigationController.PushViewController(vc, true);
			}
		}

		/// <summary>
		/// Whether or not the provider can be edited
		/// </summary>
		/// <param name="provider"></param>
		protected virtual Boolean CanEditProvider(ProviderBase provider, String subsiteId)
		{
			// Only already existing data sources can be edited, and only for provider types
			// without subsites.
			return provider is RPExistingProvider && !DatasourceUIMetadataRegistry.Instance(ContextId).SupportsSubsites(((RPExistingProvider)provider).DataSource.Provider);
		}

		/// <summary>
		/// Whether or not the providers can be deleted
		/// </summary>
		/// <param name="provider">Provider.</param>
		/// <param name="subsiteId">Subsite identifier.</param>
		protected virtual Boolean CanDeleteProvider(ProviderBase provider, String subsiteId)
		{
			return true;
		}

		/// <summary>
		/// Fires when the cell has been set
		/// </summary>
		/// <param name="cell">The cell.</param>
		public void CellDataSet(CPGridViewCellBase cell)
		{
			//* Figure out whether or not it's been selected
			if (cell.Data is RPDatasourceCellDataBase && ((RPDatasourceCellDataBase)cell.Data).IsSelected)
			{
				// The border is only ever set here, for cells marked selected. This method does
				// not reset the border on other cells.
				cell.SetBorderWidth(CurrentTheme.BorderWidth1);
				cell.SetBorderColor(CurrentTheme.AccentColor.Native);
			}
		}

		/// <summary>
		/// Invalidates the data
		/// </summary>
		protected virtual void InvalidateData()
		{
			// Any progress indicator on the view is hidden before the list is rebuilt.
			ProgressHelper.HideProgress(View, true);
			UpdateDatasources();
		}
	}
}
