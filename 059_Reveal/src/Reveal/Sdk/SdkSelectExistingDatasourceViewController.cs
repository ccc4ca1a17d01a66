/*
 * Lists the data sources and items a dashboard editor can choose from, and turns the user's pick
 * into a selection callback. The constructor captures the SDK lists and the dashboard's existing
 * sources. CreateDataItems then builds the cells in three groups: data already in the dashboard,
 * SDK data source items, and SDK data stores. HandleCellSelected sends a chosen cell down one of
 * three paths: token-style providers go to the explorer's browsing UI, items are checked with a
 * connection verification before DataSourceItemSelected fires, and cells without an item (or Excel
 * items) are explored. A modal popup opened through ShowViewController is tracked by id and
 * NavigationController, and AdjustSelectionBlock closes it before every selection is forwarded.
 */
using System; using System.Collections.Generic; 
using System.Text; using Reveal.Sdk.Data; using Reveal.Sdk; using WStyle = System.Windows.Style; using WDP = System.Windows.DependencyProperty; using WCornerRadius = System.Windows.CornerRadius; using WColor = System.Windows.Media.Color; using WHorizontalAlignment = System.Windows.HorizontalAlignment; using WVerticalAlignment = System.Windows.VerticalAlignment; using WThickness = System.Windows.Thickness; using WView = System.Windows.FrameworkElement; using WRect = System.Windows.Rect; using WSize = System.Windows.Size; using WEllipse = System.Windows.Shapes.Ellipse; using WPoint = System.Windows.Point; using WTextWrapping = System.Windows.TextWrapping; using WTextTrimming = System.Windows.TextTrimming; using WMargin = System.Windows.Thickness; using WGridUnitType = System.Windows.GridUnitType; using WClip = System.Windows.Media.PathGeometry; using WCanvas = System.Windows.Controls.Canvas; using WGrid = System.Windows.Controls.Grid; using WButton = System.Windows.Controls.Button; using WPasswordBox = System.Windows.Controls.PasswordBox; using WListView = System.Windows.Controls.ListView; using WLabel = System.Windows.Controls.Label; using WItemCollection = System.Windows.Controls.ItemCollection; using WComboBoxItem = System.Windows.Controls.ComboBoxItem; using WTextBox = System.Windows.Controls.TextBox; using WScrollViewer = System.Windows.Controls.ScrollViewer; using WContentControl = System.Windows.Controls.ContentControl; using WImage = System.Windows.Controls.Image; using WSelectionChangedEventHandler = System.Windows.Controls.SelectionChangedEventHandler; using WMouseButtonEventHandler = System.Windows.Input.MouseButtonEventHandler; using WRoutedEventArgs = System.Windows.RoutedEventArgs; using WSelectionChangedEventArgs = System.Windows.Controls.SelectionChangedEventArgs; using WPropertyPath = System.Windows.PropertyPath; using WEventHandler = System.EventHandler; using WUIElement = System.Windows.UIElement; using WMouseEventHandler = System.Windows.Input.MouseEventHandler; using WMouseEventArgs = System.Windows.Input.MouseEventArgs; using WKeyEventHandler = System.Windows.Input.KeyEventHandler; using WKeyEventArgs = System.Windows.Input.KeyEventArgs; using WKey = System.Windows.Input.Key; using WInputLanguageEventHandler = System.Windows.Input.InputLanguageEventHandler; using WInputLanguageEventArgs = System.Windows.Input.InputLanguageEventArgs; using WCultureInfo = System.Globalization.CultureInfo; using WMouse = System.Windows.Input.Mouse; 
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
namespace Reveal.Sdk {

	/// <summary>
	/// Serves as its own explorer delegate, because InitExplorer assigns this instance to the
	/// explorer's ExplorerDelegate.
	/// </summary>
	internal class SdkSelectExistingDatasourceViewController : global::Infragistics.RPBaseSelectExistingDatasourceViewController, global::Infragistics.RVDataSourceExplorerDelegate {
		#region Members

		/// <summary>
		/// SDK items, each cast to a dashboard-model DataSourceItem in CreateDataItems and shown
		/// under the DataItemsSDK group.
		/// </summary>
		List<object> _datasourceItems;
		/// <summary>
		/// SDK data stores, shown under DataStoresSDK and searched first by GetDataSourceById.
		/// </summary>
		List<object> _datasources;
		/// <summary>
		/// Used only as a second lookup list by GetDataSourceById and never shown as cells.
		/// </summary>
		List<object> _auxDatasources;
		/// <summary>
		/// Providers already used by the dashboard; they appear as cells only while
		/// _useDataInDashboard is true.
		/// </summary>
		CPList _existingDatasource;
		bool _useDataInDashboard;
		/// <summary>
		/// Passed on to the explorer in InitExplorer; stays null when no SDK data sources object is
		/// given.
		/// </summary>
		DataSourceItemsFilterBlock _filter;
		DoubleObjectBlock _missingCredentialsBlock;
		DoubleObjectBlock _showCloudLoginBlock;
		ExecutionBlock _onDataSourceCreatedBlock;
		/// <summary>
		/// A non-empty list turns on adding, replaces the base supported providers and makes
		/// providers deletable; null or empty leaves all three to the base class.
		/// </summary>
		CPList _enabledProvidersToAdd;

		/// <summary>
		/// Id of the modal opened by ShowViewController; while non-null, later modals are shown but
		/// not tracked, and CloseOpenedPopups closes only this one.
		/// </summary>
		string _newDataSourcePopupId;

		#endregion //Members

		#region Constructor

		public SdkSelectExistingDatasourceViewController(
			IDataClientFactory dataClientFactory,
			string contextId,
			IDashboardDocument dashboard,
			RevealDataSourcesInternal datasources,
			ObjectBlock dataSourceItemSelected,
			string preselectedDatasourceId,
			DataSourceSelectorMode mode)
			: base(dataClientFactory, contextId, dashboard, dataSourceItemSelected, preselectedDatasourceId, null, mode) {
			
			// Computed from the dashboard whether or not SDK data sources were supplied, so
			// dashboard data can still be listed.
			_existingDatasource = global::Infragistics.RPDatasourceHelper.GetExistingDatasources(ContextId, dashboard);

			if (datasources != null) {
				_datasourceItems = datasources.DataSourceItems;
				_datasources = datasources.DataSources;
				_auxDatasources = datasources.AuxDataSources;
				_useDataInDashboard = datasources.UseDataInDashboard;
			} else {
				// With no SDK data sources object the SDK lists stay null, so only the dashboard's
				// own data is listed.
				_useDataInDashboard = true;
			}

			_filter = datasources?.Filter;
			// Runs last because it wraps the selection block that the base constructor stored in
			// _dataSourceItemSelected.
			AdjustSelectionBlock();
		}

		public bool DisplaySearchBox { get; set; }
		/// <summary>
		/// The search box is hidden unless DisplaySearchBox is set, since a bool defaults to false.
		/// </summary>
		protected override bool IsSearchBoxVisible { get { return this.DisplaySearchBox; } }
		public DoubleObjectBlock MissingCredentialsBlock {
			get {
				return _missingCredentialsBlock;
			}
			set {
				_missingCredentialsBlock = value;
			}
		}
		public DoubleObjectBlock ShowCloudLoginBlock {
			get {
				return _showCloudLoginBlock;
			}
			set {
				_showCloudLoginBlock = value;
			}
		}
		public ExecutionBlock OnDataSourceCreatedBlock {
			get {
				return _onDataSourceCreatedBlock;
			}
			set {
				_onDataSourceCreatedBlock = value;
			}
		}
		public CPList EnabledProvidersToAdd {
			get {
				return _enabledProvidersToAdd;
			}
			set {
				_enabledProvidersToAdd = value;
			}
		}
		/// <summary>
		/// Builds a cell for an SDK item or, if there is no item, for an SDK data source; the item
		/// wins when both are given and null comes back when both are null. For resource-based
		/// items the resource's data source is passed as the second argument, and every result is
		/// grouped under DataStoresSDK and marked not deletable.
		/// </summary>
		public static RPSelectDatasourceCellData GetSelectDatasourceCellData(string contextId, RVDashboardDataSource sdkDataSource, RVDataSourceItem sdkDataSourceItem) {
			if (sdkDataSourceItem != null) {
				Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource = global::Reveal.Sdk.Data.DataSourceUtility.ConvertToModelDataSource(sdkDataSourceItem.DataSource);
				Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem = global::Reveal.Sdk.Data.DataSourceUtility.ConvertToModelDataSourceItem(sdkDataSourceItem);
			
				Infragistics.ReportPlus.DashboardModel.BaseDataSource modelDsInfo = null;
				if (sdkDataSourceItem is RVResourceBasedDataSourceItem) {
					var resourceDsItem = ((RVResourceBasedDataSourceItem)sdkDataSourceItem).ResourceItem;
					if (resourceDsItem != null) {
						modelDsInfo = global::Reveal.Sdk.Data.DataSourceUtility.ConvertToModelDataSource(resourceDsItem.DataSource);
					}
				}

				var cellData = new RPExistingProvider(dataSource, modelDsInfo, dataSourceItem);

				return new RPSelectDatasourceCellData(contextId, cellData, EMLocalizationKeys.DataStoresSDK, false);
			} else if (sdkDataSource != null) {
				var cellData = new RPExistingProvider(global::Reveal.Sdk.Data.DataSourceUtility.ConvertToModelDataSource(sdkDataSource), null, null);
				return new RPSelectDatasourceCellData(contextId, cellData, EMLocalizationKeys.DataStoresSDK, false);
			}

			return null;
		}

		#endregion //Constructor

		#region Overrides

		protected override bool CanShowHelp { get { return false; } }
		/// <summary>
		/// True only for a non-null list with at least one provider key; an empty list counts the
		/// same as null.
		/// </summary>
		protected override bool CanAddDatasource {
			get {
				return _enabledProvidersToAdd != null && _enabledProvidersToAdd.Count > 0;
			}
		}
		protected override string EmptyStateTitle {
			get {
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataSourcesSDK);
			}
		}
		protected override string EmptyStateSubTitle { get { return string.Empty; } }

		/// <summary>
		/// When adding is enabled the caller's list replaces the base providers, so the add menu
		/// offers only those keys.
		/// </summary>
		protected override CPList GetSupportedProviders() {
			if (CanAddDatasource) {
				return _enabledProvidersToAdd;
			}

			return base.GetSupportedProviders();
		}
		/// <summary>
		/// Editing is never offered for any provider.
		/// </summary>
		protected override bool CanEditProvider(ProviderBase provider, string subsiteId) {
			return false;
		}
		/// <summary>
		/// When adding is enabled every provider is deletable, regardless of its key.
		/// </summary>
		protected override bool CanDeleteProvider(ProviderBase provider, string subsiteId) {
			if (CanAddDatasource) {
				return true;
			}

			return base.CanDeleteProvider(provider, subsiteId);
		}

		protected override void LoadDependencies() {
		}

		public override void ViewDidLoad() {
			//This should be called first
			base.ViewDidLoad();
			// The data source refresh needs the base view set up, so base.ViewDidLoad must come
			// first.
			this.UpdateDatasources();
		}
		public CPViewBase RelativeView { get; set; }
		/// <summary>
		/// A caller-supplied RelativeView takes precedence over the base resolution and anchors
		/// progress, alerts and modals.
		/// </summary>
		protected override CPViewBase ResolveView() {
			if (RelativeView != null) {
				return RelativeView;
			} else {
				return base.ResolveView();
			}
		}
		/// <summary>
		/// Verifies the connection in the single SDK data layer context, not in ContextId. The
		/// success block and the error handling are both marshalled to the main thread. The retry
		/// block repeats the whole call with the same arguments, so a login obtained through
		/// MissingCredentialsBlock leads to a fresh verification.
		/// </summary>
		public void VerifyLocalAccountCredentials(CPViewBase relativeView, BaseDataSource dataSource, ExecutionBlock successBlock, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock) {
			var retryBlock = new ExecutionBlock(() => {
				VerifyLocalAccountCredentials(relativeView, dataSource, successBlock, errorBlock);
			});

			var context = Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);

			Infragistics.DataLayerContextManager.Service().VerifyConnection(context, new Infragistics.ReportPlus.DataLayer.ProviderVerifyConnectionRequest(dataSource, null),
				new Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock(() => {
					if (successBlock != null) {
						NativeRPUIUtility.ExecuteOnMainThread(() => {
							successBlock();
						});
					}
				}),
				e => {
					NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() => {
						this.ErrorVerifyingConnection(dataSource, e, retryBlock);
					}));
				});
		}

		/// <summary>
		/// Hides the progress indicator shown by HandleCellSelected before any alert or credentials
		/// prompt appears.
		/// </summary>
		void ErrorVerifyingConnection(BaseDataSource dataSource, Infragistics.ReportPlus.DataLayer.ReportPlusError e, ExecutionBlock retryBlock) {
			ProgressHelper.HideProgress(this.ResolveView(), false);

			//  if invalid account credentials error, block to ask to login
			if (e.ErrorCode == Infragistics.ReportPlus.DataLayer.ReportPlusErrorCode.InvalidAccountCredentialsError) {
				// With a credentials handler, the outcome is left to it: success retries the
				// verification, and failure shows the same no-credentials alert as the branch
				// without a handler.
				if (_missingCredentialsBlock != null) {
					_missingCredentialsBlock(dataSource, new ExecutionBoolBlock(success => {
						if (success) {
							if (retryBlock != null) {
								retryBlock();
							}
						} else {
							// show error
							CPPopupManager.Alert(this.ResolveView(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoCredentialsConfigured), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok));
						}
					}));
					return;
				}

				CPPopupManager.Alert(this.ResolveView(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoCredentialsConfigured), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok));
				return;
			}

			// Prefers the error's own message; otherwise it puts the data source subtitle into the
			// "{0}" slot of the generic failure text.
			var localizedMessage = Infragistics.ModelResult.GetReportPlusErrorMessage(e);
			if (localizedMessage == null) {
				localizedMessage = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailedMessage);
				localizedMessage = NativeStringUtility.Replace(localizedMessage, "{0}", RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, dataSource));
			}

			CPPopupManager.Alert(this.ResolveView(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AccountVerificationFailed), localizedMessage, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok));
		}

		/// <summary>
		/// Rejects only an existing provider on the in-memory provider key that has no data source
		/// item; every other provider, including ones that are not RPExistingProvider, passes.
		/// </summary>
		static bool IsSupportedExistingDataSource(ProviderBase provider) {
			if (provider is RPExistingProvider) {
				RPExistingProvider providerInfo = (RPExistingProvider)provider;

				if (providerInfo.DataSource != null) {
					if (providerInfo.DataSource.Provider.Equals(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.InMemoryProviderKey)) {
						// ignore datasource missing contents
						if (providerInfo.DataSourceItem == null) {
							return false;
						}
					}
				}
			}

			return true;
		}

		/// <summary>
		/// Cells are appended in a fixed order: dashboard data first, then SDK items, then SDK data
		/// stores. DataUpdated receives the same list before it is returned.
		/// </summary>
		protected override CPList CreateDataItems() {
			var items = new CPList();

			if (_existingDatasource != null && _useDataInDashboard) {
				for (int i = 0; i < _existingDatasource.Count; i++) {
					ProviderBase cellData = (ProviderBase)_existingDatasource[i];
					if (IsSupportedExistingDataSource(cellData)) {
						items.Add(new RPSelectDatasourceCellData(this.ContextId, cellData, EMLocalizationKeys.DataInDashboard, false));
					}
				}
			}

			if (_datasourceItems != null) {
				for (int i = 0; i < _datasourceItems.Count; i++) {
					Infragistics.ReportPlus.DashboardModel.DataSourceItem dsi = (Infragistics.ReportPlus.DashboardModel.DataSourceItem)_datasourceItems[i];
					BaseDataSource ds = null;
					// Built-in data source ids get a fresh DataSource whose Id and Provider are
					// set to the matching keys; for example, the Excel data source key pairs with
					// the Excel provider key. Any other id is looked up and may be null when not
					// found.
					if (dsi.DataSourceId == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.InMemoryDataSourceKey) {
						ds = new Infragistics.ReportPlus.DashboardModel.DataSource();
						ds.Id = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.InMemoryDataSourceKey;
						ds.Provider = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.InMemoryProviderKey;
					} else if (dsi.DataSourceId == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.ExcelDataSourceKey) {
						ds = new Infragistics.ReportPlus.DashboardModel.DataSource();
						ds.Id = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.ExcelDataSourceKey;
						ds.Provider = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.ExcelProviderKey;
					} else if (dsi.DataSourceId == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.GoogleSheetDataSourceKey) {
						ds = new Infragistics.ReportPlus.DashboardModel.DataSource();
						ds.Id = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.GoogleSheetDataSourceKey;
						ds.Provider = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.GoogleSheetProviderKey;
					} else if (dsi.DataSourceId == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.CSVDataSourceKey) {
						ds = new Infragistics.ReportPlus.DashboardModel.DataSource();
						ds.Id = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.CSVDataSourceKey;
						ds.Provider = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.CSVProviderKey;
					} else if (dsi.DataSourceId == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.JsonDataKey) {
						ds = new Infragistics.ReportPlus.DashboardModel.DataSource();
						ds.Id = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.JsonDataKey;
						ds.Provider = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.JsonProviderKey;
					} else {
						ds = GetDataSourceById(dsi.DataSourceId);
					}

					BaseDataSource resDs = null;
					// The resource data source is resolved only when the item has a resource item;
					// the local data key is synthesized with the local file provider, and anything
					// else is looked up by id.
					if (dsi.ResourceItem != null) {
						if (dsi.ResourceItem.DataSourceId == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.LocalDataKey) {
							resDs = new Infragistics.ReportPlus.DashboardModel.DataSource();
							resDs.Id = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.LocalDataKey;
							resDs.Provider = Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.LocalFileProviderKey;
						} else {
							resDs = GetDataSourceById(dsi.ResourceItem.DataSourceId);
						}
					}

					items.Add(new RPSelectDatasourceCellData(this.ContextId, new RPExistingProvider(ds, resDs, dsi), EMLocalizationKeys.DataItemsSDK, false));
				}
			}

			if (_datasources != null) {
				for (int i = 0; i < _datasources.Count; i++) {
					BaseDataSource ds = (BaseDataSource)_datasources[i];
					// Whether the cell is deletable depends on CanDeleteDataSource, so only stores
					// whose provider can also be added are deletable.
					items.Add(new RPSelectDatasourceCellData(this.ContextId, new RPExistingProvider(ds, null, null), EMLocalizationKeys.DataStoresSDK, CanDeleteDataSource(ds)));
				}
			}

			this.DataUpdated(items);
			
			return items;
		}

		/// <summary>
		/// When CanAddDatasource is true, GetSupportedProviders returns _enabledProvidersToAdd, so
		/// this checks whether that list contains the store's provider key.
		/// </summary>
		bool CanDeleteDataSource(BaseDataSource dataSource) {
			return this.CanAddDatasource && GetSupportedProviders().Contains(dataSource.Provider);
		}

		/// <summary>
		/// Captures the current block in a local before replacing the field; reading the field
		/// inside the delegate would call the wrapper itself.
		/// </summary>
		void AdjustSelectionBlock() {
			var prevSelectionBlock = this._dataSourceItemSelected;
			this._dataSourceItemSelected = delegate(object o) {
				CloseOpenedPopups();
				if (prevSelectionBlock != null) {
					prevSelectionBlock(o);
				}
			};
		}

		/// <summary>
		/// Closes the tracked modal without animation and clears its id so the next modal can be
		/// tracked, then lets the explorer close its own popups.
		/// </summary>
		void CloseOpenedPopups() {
			if (_newDataSourcePopupId != null) {
				CPPopupManager.Manager(ContextId).ClosePopup(_newDataSourcePopupId, false);

				_newDataSourcePopupId = null;

				CleanupNavigationController();
			}

			if (_explorer != null) {
				// close opened new datasource popup
				_explorer.CloseOpenedPopups();
			}
		}

		/// <summary>
		/// Detaches the navigation controller from this controller and from the explorer, so
		/// ShowViewController opens a new modal next time.
		/// </summary>
		void CleanupNavigationController() {
			this.NavigationController = null;

			if (_explorer != null) {
				_explorer.NavigationController = null;
			}
		}

		/// <summary>
		/// Null cells are ignored. The validator receives a list holding the provider key and this
		/// view, and a false result stops the selection.
		/// </summary>
		public void HandleCellSelected(RPSelectDatasourceCellData cellData) {
			if (cellData == null) {
				return;
			}

			ProviderBase provider = cellData.Provider;

			CPList allData = new CPList();
			allData.Add(RPBaseSelectExistingDatasourceViewController.ProviderKey(this.ContextId, provider));
			allData.Add(this.View);

			if (this.ProviderValidatorBlock != null && !ProviderValidatorBlock(allData)) {
				return;
			}

			// handle the case when the selected cell item is a new data store from items within the dashboard
			// let token datasource buttons handle its own selection 
			if (cellData.GroupName != EMLocalizationKeys.DataInDashboard) {
				if (!(provider is RPExistingProvider) || ((RPExistingProvider)provider).DataSourceItem == null) {
					if (TokenDataSourceSelected(provider)) {
						return;
					}
				}
			}

			if (provider is RPExistingProvider) {
				RPExistingProvider newProviderInfo = (RPExistingProvider)provider;

				// The data source item is built up front so the same object reaches
				// DataSourceItemSelected after verification.
				if (newProviderInfo.DataSourceItem != null && newProviderInfo.DataSourceItem.DataSourceId != Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.ExcelDataSourceKey) { // all but Excel which doesn't require individual explore
					//  verify selected item supports connection
					var dsiInfo = CreateSelectedDataSourceItemInfo(this.ContextId, newProviderInfo.DataSource, newProviderInfo.DataSourceItem, newProviderInfo.ResourceSource);

					// Sample data sources skip connection verification and are selected at once.
					if (RVDataSourceExplorer.IsSampleDatasource(newProviderInfo)) {
						this.DataSourceItemSelected(dsiInfo);
					} else {
						ProgressHelper.ShowProgress(this.ResolveView(), null, null, false, true);
						// A resource source, when present, is verified instead of the data source,
						// because it holds the connection.
						this.VerifyLocalAccountCredentials(
							this.ResolveView(),
							newProviderInfo.ResourceSource == null ? newProviderInfo.DataSource : newProviderInfo.ResourceSource,
							new ExecutionBlock(() => {
								ProgressHelper.HideProgress(this.ResolveView(), false);
								this.DataSourceItemSelected(dsiInfo);
							}),
							e => {
							});
					}
				} else {
					// Cells without an item, and Excel items, are explored rather than selected
					// directly.
					EnsureExplorer().ExploreDataSource(cellData);
				}
			}
		}

		/// <summary>
		/// Expiration uses the item's DefaultExpiration first, then the data source's, and is
		/// otherwise left unset. Example: an item with a null-int expiration on a source whose
		/// expiration is 30 yields 30.
		/// </summary>
		public static SelectedDataSourceItemInfo CreateSelectedDataSourceItemInfo(string contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem, Infragistics.ReportPlus.DashboardModel.BaseDataSource resourceSource) {
			var dsiInfo = new SelectedDataSourceItemInfo();
			dsiInfo.DataSource = dataSource;
			dsiInfo.DataSourceItem = dataSourceItem;
			dsiInfo.ResourceSource = resourceSource;
			if (dataSourceItem != null && !NativeDataLayerUtility.IsNullInt(dataSourceItem.DefaultExpiration)) {
				dsiInfo.Expiration = NativeDataLayerUtility.UnwrapInt(dataSourceItem.DefaultExpiration);

			} else if (dataSource != null && !NativeDataLayerUtility.IsNullInt(dataSource.DefaultExpiration)) {
				dsiInfo.Expiration = NativeDataLayerUtility.UnwrapInt(dataSource.DefaultExpiration);
			}
			return dsiInfo;
		}

		/// <summary>
		/// Returns true when the provider was handed to explorer UI. BigQuery and Google Analytics
		/// 4 go through item creation, and the cloud file and search providers go to the metadata
		/// browser; anything else returns false.
		/// </summary>
		bool TokenDataSourceSelected(ProviderBase provider) {
			if (!(provider is RPExistingProvider)) {
				return false;
			}
			RPExistingProvider existingProvider = (RPExistingProvider)provider;

			var providerKey = existingProvider.DataSource.Provider;
			

			if (providerKey == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.BigQueryProviderKey || 
			    providerKey == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.GoogleAnalytics4ProviderKey) {
				// ask UX to top bar to collect project id param
				this.EnsureExplorer().OnCreateItemFromProvider(existingProvider, existingProvider.DataSource, true);

				return true;
			} else if (providerKey == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.GoogleDriveProviderKey ||
			         providerKey == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.OneDriveProviderKey ||
			         providerKey == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.BoxProviderKey ||
			         providerKey == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.DropboxProviderKey ||
			         providerKey == Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.GoogleSearchProviderKey) {
				
				//Custom Navigation: Show metadata browser
				
			
				this.EnsureExplorer().ShowExistingProviderMetadataBrowser(existingProvider, null);
				return true;
			}

			return false;
		}



		/// <summary>
		/// Configures _explorer after the base initialization: the cloud navigator rule, subsite
		/// handling, this delegate, the filter and the root view.
		/// </summary>
		protected override void InitExplorer() {
			base.InitExplorer();

			// The cloud file navigator is shown when either the explorer's default rule or the
			// cloud-provider check accepts the data source.
			_explorer.NeedsCloudFileNavigatorBlock = v => {
				BaseDataSource dataSource = (BaseDataSource)v;

				bool show = RVDataSourceExplorer.DefaultNeedsCloudFileNavigator(dataSource) ||
						  RPDatasourceHelper.IsCloudProviderDatasource(dataSource);

				return show;
			};

			// The first argument is a list with the browser item at index 0 and the provider at
			// index 1; the second is the completion block.
			_explorer.AddSubsiteBlock = (p, c) => {
				var paramsList = (CPList)p;

				this.AddSubsite((MetadataBrowserItem)paramsList[0], (RPExistingProvider)paramsList[1], (ObjectBlock)c);
			};

			_explorer.ExplorerDelegate = this;

			_explorer.Filter = _filter;

			_explorer.RootView = this.RelativeView;
		}

		/// <summary>
		/// The provider is ignored; every subsite goes through the fallback.
		/// </summary>
		void AddSubsite(MetadataBrowserItem browserItem, RPExistingProvider provider, ObjectBlock completeBlock) {
			AddSubsiteFallback(browserItem, completeBlock);
		}

		/// <summary>
		/// Gives the browser item a non-canonical unique data source id before completing, so each
		/// added subsite gets its own id.
		/// </summary>
		static void AddSubsiteFallback(MetadataBrowserItem browserItem, ObjectBlock completeBlock) {
			string dsId = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(browserItem.DataSource);
			SetDataSourceId(browserItem, dsId);

			completeBlock(browserItem);
		}

		/// <summary>
		/// Sets all copies of the data source id to the same value; the item id is set only when
		/// there is a data source item.
		/// </summary>
		static void SetDataSourceId(MetadataBrowserItem browserItem, string dsId) {
			browserItem.DataSource.Id = dsId;
			browserItem.DataSourceItemMetadata.DataSource.Id = dsId;
			if (browserItem.DataSourceItemMetadata.DataSourceItem != null) {
				browserItem.DataSourceItemMetadata.DataSourceItem.DataSourceId = dsId;
			}
		}

		/// <summary>
		/// Returns the first match by Id, searching _datasources before _auxDatasources; null when
		/// neither list has the id.
		/// </summary>
		Infragistics.ReportPlus.DashboardModel.BaseDataSource GetDataSourceById(string id) {
			if (_datasources != null) {
				for (int i = 0; i < _datasources.Count; i++) {
					Infragistics.ReportPlus.DashboardModel.BaseDataSource ds = (Infragistics.ReportPlus.DashboardModel.BaseDataSource)_datasources[i];
					if (ds.Id == id) {
						return ds;
					}
				}
			}
			if (_auxDatasources != null) {
				for (int i = 0; i < _auxDatasources.Count; i++) {
					Infragistics.ReportPlus.DashboardModel.BaseDataSource ds = (Infragistics.ReportPlus.DashboardModel.BaseDataSource)_auxDatasources[i];
					if (ds.Id == id) {
						return ds;
					}
				}
			}

			return null;
		}

		protected override void UpdateDataSource(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource) {
			//No updates until we build a datasource editor component
		}

		/// <summary>
		/// A created data source is not stored here; it only triggers the creation callback.
		/// </summary>
		protected override void AddDataSource(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource) {
			NotifyDataSourceCreated(dataSource);
		}

		/// <summary>
		/// The empty state shows for null or zero items; any cell, even one from dashboard data
		/// only, hides it.
		/// </summary>
		protected override bool ShouldEmptyStateBeDisplayed(CPList data) {
			return data == null || data.Count == 0;
		}

		/// <summary>
		/// Without a ShowCloudLoginBlock the login request is dropped. A null data source from the
		/// login does nothing, and a non-null one is announced, the pushed screen is popped, and
		/// the source is routed as a token provider with no item.
		/// </summary>
		protected override void ShowCloudLogin(string providerKey) {

			if (_showCloudLoginBlock != null) {

				_showCloudLoginBlock(providerKey, new ObjectBlock(ds => {
					// ensure we show explorer after return to allow selection
					// notice that we create a datasource as soon as the login finished
					if (ds != null) {
						this.NotifyDataSourceCreated((Infragistics.ReportPlus.DashboardModel.BaseDataSource)ds);

						if (this.NavigationController != null) {
							// pop it so it doesn't try to verify credentials and so we can explore the datasource
							this.NavigationController.PopViewController(false);
						}

						this.TokenDataSourceSelected(new RPExistingProvider((BaseDataSource)ds, null, null));
					}
				}));
			}
		}

		/// <summary>
		/// The created data source is not passed to the callback; the block takes no arguments.
		/// </summary>
		protected override void NotifyDataSourceCreated(BaseDataSource ds) {
			if (_onDataSourceCreatedBlock != null) {
				_onDataSourceCreatedBlock();
			}
		}

		/// <summary>
		/// Without a navigation controller the screen opens in a tall modal. Only the first modal's
		/// id and navigation controller are tracked, and closing it clears them through
		/// CleanupNavigationController. With a navigation controller the base navigation is used
		/// instead.
		/// </summary>
		protected override void ShowViewController(ViewControllerBase vc) {
			if (this.NavigationController == null) {
				var popupId = CPPopupManager.ShowTallScreenModalDialog(this.ResolveView(), vc, false);

				if (_newDataSourcePopupId == null) {
					_newDataSourcePopupId = popupId;

					CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(_newDataSourcePopupId, new ExecutionBlock(() => {
						// The moment where the popup closes notify controller so we're 
						// sure no pending flow is running before we mark controller closed
						this.CleanupNavigationController();
					}));

					this.NavigationController = ((ViewController)vc).NavigationController;

					if (_explorer != null) {
						// store it so it can be passed to the explorer to handle possible popups from the new datasource popup
						// and be closed when new ds popup closes
						_explorer.NavigationController = ((ViewController)vc).NavigationController;
					}
				}
			} else {
				// by default, it overrides NavigationController navigation 
				base.ShowViewController(vc);
			}
		}

		protected override void DeleteProvider(ProviderBase provider, string subsiteId) {
		}

		#endregion //Overrides
	}
}
