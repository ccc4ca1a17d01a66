/*
 * Walks a user from a chosen data source cell or provider to a selected data source item.
 * Depending on the provider it shows a connection screen, a cloud file navigator or a metadata
 * browser, verifying account credentials first for existing sources. Each finished path ends by
 * passing a SelectedDataSourceItemInfo to the selection block given at construction. Controllers
 * are pushed onto NavigationController when one is set and otherwise opened as popups whose ids
 * are kept for CloseOpenedPopups. The _isCancelled flag is shared between the cancellable progress
 * indicator and the asynchronous metadata and credential callbacks, which check it and then reset
 * it to false.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.Reveal.DataLayer.Security;
using System;
using System.Collections.Generic;
using Reveal.Sdk;

namespace Infragistics
{
    /// <summary>
    /// Handles data source exploration & selection for a dashboard instance.
    /// </summary>
    public class RVDataSourceExplorer
    {
        /// <summary>
        /// Gets or sets the data source explorer delegate.
        /// </summary>
        /// <value>
        /// The data source explorer delegate.
        /// </value>
        [Weak]
        private RVDataSourceExplorerDelegate _delegate;
        /// <summary>
        /// Gets the relative view.
        /// </summary>
        /// <value>
        /// The relative view.
        /// </value>
        private CPViewBase _relativeView;
        /// <summary>
        /// Gets the data source selector mode.
        /// </summary>
        /// <value>
        /// The mode.
        /// </value>
        protected DataSourceSelectorMode _mode;
        /// <summary>
        /// Gets the selection block.
        /// </summary>
        /// <value>
        /// The selection block.
        /// </value>
        private ObjectBlock _selectionBlock;
        /// <summary>
        /// Gets the dashboard.
        /// </summary>
        /// <value>
        /// The dashboard.
        /// </value>
        private IDashboardDocument _dashboard;
        /// <summary>
        /// Whether account credentials are being verified.
        /// </summary>
        protected bool _verifyingDatasource;
        /// <summary>
        /// Tracks popup ids that have been created by this class.
        /// These will be cleared via _closeOpenedPopups if requested when this class is deallocated.
        /// </summary>
        private CPList _openedPopupIds;

        /// <summary>
        /// Data client factory allowing data queries <see cref="IDataClient"/>
        /// </summary>
        private readonly IDataClientFactory dataClientFactory;

        /// <summary>
        /// Holds the context Id of parent dashboard
        /// </summary>
        private string _contextId;

        /// <summary>
        /// The meta data browser client used to query all the information contained in a datasource, from the datasource info to entities and fields.
        /// </summary>
        protected IMetadataProviderNativeClient _metadataClient;


        /// <summary>
        /// Initializes a new instance of the <see cref="RVDataSourceExplorer"/> class.
        /// </summary>
        /// <param name="relativeView">The relative view.</param>
        /// <param name="dashboard">The dashboard.</param>
        /// <param name="mode">The mode.</param>
        /// <param name="selectionBlock">The selection block.</param>
        public RVDataSourceExplorer(IDataClientFactory dataClientFactory, string contextId, CPViewBase relativeView, IDashboardDocument dashboard, DataSourceSelectorMode mode, ObjectBlock selectionBlock)
        {
            // Stores the collaborators without validating them. The selection block is later
            // invoked directly by DataSourceSelected and ShowMetadataBrowser, so it must be
            // non-null for any selection to complete.
            this.dataClientFactory = dataClientFactory;
            _contextId = contextId;
            _relativeView = relativeView;
            _dashboard = dashboard;
            _mode = mode;
            _selectionBlock = selectionBlock;

            // Starts empty. ShowViewController appends the id of every popup it opens, and
            // CloseOpenedPopups drains the list.
            _openedPopupIds = new CPList();
        }

        /// <summary>
        /// Gets the relative view.
        /// </summary>
        /// <value>
        /// The relative view.
        /// </value>
        protected CPViewBase RelativeView
        {
            get
            {
                return _relativeView;
            }
        }

        /// <summary>
        /// Gets the context id.
        /// </summary>
        /// <value>
        /// The context id.
        /// </value>
        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        /// <summary>
        /// Gets or sets the filter.
        /// </summary>
        /// <value>
        /// The filter.
        /// </value>
        public DataSourceItemsFilterBlock Filter { get; set; }

        /// <summary>
        /// Gets or sets the navigation controller.
        /// </summary>
        /// <value>
        /// The navigation controller.
        /// </value>
        public CPNavigationViewController NavigationController { get; set; }

        /// <summary>
        /// Gets or sets the update existing block.
        /// </summary>
        /// <value>
        /// The update existing block.
        /// </value>
        public ExecutionBoolBlock UpdateExistingBlock { get; set; }

        /// <summary>
        /// When set, NeedsCloudFileNavigator calls this block with the data source as an object in
        /// place of DefaultNeedsCloudFileNavigator.
        /// </summary>
        public BoolForObjectBlock NeedsCloudFileNavigatorBlock { get; set; }

        /// <summary>
        /// AddSubsite calls this block with a two-element list (browser item, then provider) and
        /// the completion block. When it is null, AddSubsite does nothing and the completion block
        /// is never run.
        /// </summary>
        public DoubleObjectBlock AddSubsiteBlock { get; set; }

        /// <summary>
        /// When a delegate is set, VerifyAccountCredentials hands verification to its
        /// VerifyLocalAccountCredentials instead of DefaultVerifyAccountCredentials.
        /// </summary>
        public RVDataSourceExplorerDelegate ExplorerDelegate
        {
            get
            {
                return _delegate;
            }
            set
            {
                _delegate = value;
            }
        }
        /// <summary>
        /// Closes the opened popups.
        /// </summary>
        public void CloseOpenedPopups()
        {
            // Walks the list from the last id to the first, so popups close in reverse order of
            // opening, most recent first. Each closes without animation, the same argument
            // PopViewController passes as animated.
            for (int i = _openedPopupIds.Count - 1; i >= 0; i--)
                CPPopupManager.Manager(ContextId).ClosePopup((string)_openedPopupIds[i], false);
            // The list is replaced rather than cleared, so popups opened afterwards are tracked
            // from an empty list.
            _openedPopupIds = new CPList();
        }
        /// <summary>
        /// Explore a Data Source Item
        /// </summary>
        /// <param name="data">data source datasource cell data.</param>
        public void ExploreDataSource(RPSelectDatasourceCellData data)
        {
            // Catalog data is only available when the cell implements ICatalogDatasourceCellData.
            // Otherwise null is passed on to the metadata browser.
            ICatalogDatasourceCellData catalogData = null;
            if (data is ICatalogDatasourceCellData)
                catalogData = (ICatalogDatasourceCellData)data;

            ProviderBase provider = data.Provider;
            // Three-way dispatch: an existing provider opens the metadata browser for its stored
            // source. Provider-based, subsite-capable and the listed cloud types create a new data
            // source from the provider. Anything else opens the cloud file navigator for the
            // cell's subsite. Both of the latter paths browse metadata afterwards.
            if (provider is RPExistingProvider)
            {
                RPExistingProvider localProvider = (RPExistingProvider)provider;
                ShowExistingProviderMetadataBrowser(localProvider, catalogData);
            }
            else if (
                DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(
                    RPDatasourceHelper.GetProviderFromCloudProviderType(ContextId, provider.Provider)).IsProviderBaseDataSource ||
                DatasourceUIMetadataRegistry.Instance(ContextId).SupportsSubsites(
                    RPDatasourceHelper.GetProviderFromCloudProviderType(ContextId, provider.Provider)) ||
                provider.ActualProvider == CloudProviderType.Amazon_S3 ||
                provider.ActualProvider == CloudProviderType.Amazon_Athena ||
                provider.ActualProvider == CloudProviderType.Azure_Analysis_Services ||
                provider.ActualProvider == CloudProviderType.Google_Ads)
            {
                OnCreateItemFromProvider(provider, true);
            }
            else
            {
                ShowFileNavigator(provider, data.SubsiteId, true);
            }
        }
        ///Create a new DataSource with a valid Id.
        public static BaseDataSource NewDataSource(string providerKey)
        {
            // The new source gets the provider's display name as its description, a freshly
            // generated unique Id and the given provider key.
            DataSource ds = new DataSource();
            ds.Description = DatasourceUIMetadata.GetProviderName(providerKey);
            ds.Id = NativeStringUtility.GenerateUID();
            ds.Provider = providerKey;
            return ds;
        }

        /// <summary>
        /// Whether is a sampel data source
        /// </summary>
        /// <param name="localProvider"></param>
        /// <returns></returns>
        public static bool IsSampleDatasource(RPExistingProvider localProvider)
        {
            // ResourceSource takes precedence over DataSource when both are present, matching the
            // choice made in ShowExistingProviderMetadataBrowser. A provider with neither yields
            // false.
            BaseDataSource ds = localProvider.ResourceSource != null ? localProvider.ResourceSource : localProvider.DataSource;
            if (ds != null)
            {
                // A source counts as a sample either by its provider key or by a Url property
                // equal to the samples URL or the onboarding URL. Any other Url value, or no Url
                // at all, returns false.
                if (ds.Provider == ProviderKeys.SlingshotAnalyticsProviderKey)
                {
                    return true;
                }
                else if (ds.Properties != null && ds.Properties.ContainsKey(EngineConstants.UrlPropertyName))
                {

                    {
                        // The Url property value is cast directly to string, so it must hold a
                        // string or null.
                        string url = (string)ds.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
                        if ((url == RVUtility.RevealSamplesUrl() || url == RVUtility.RevealOnboardingUrl()))
                        {
                            return true;
                        }

                    }
                }
            }
            return false;
        }
        /// <summary>
        /// Shows the credentials popup.
        /// </summary>
        /// <returns></returns>
        virtual protected string ShowCredentialsPopup(object view)
        {
            // Default presentation for controllers when no navigation controller exists: a tall
            // modal dialog over ResolveRootView. Returns the popup id, which ShowViewController
            // tracks. Subclasses can override this to change how such screens appear.
            return CPPopupManager.ShowTallScreenModalDialog(ResolveRootView(), (ViewControllerBase)view, true);
        }
        /// <summary>
        /// Shows a view controller/popup
        /// </summary>
        /// <param name="view">The view controller or popup content view.</param>
        /// <returns>popup Id for created popups</returns>
        protected string ShowViewController(object view)
        {
            // A controller is pushed onto the current navigation stack when one exists. Otherwise
            // it opens in a new popup whose navigation controller becomes the stack for later
            // screens. Any other view is cast to RVPopupContentView and shown as a plain popup.
            if (view is ViewControllerBase)
            {
                if (NavigationController != null)
                {
                    NavigationController.PushViewController((ViewController)view, true);
                }
                else
                {
                    string popupId = ShowCredentialsPopup(view);
                    // When that popup closes, NavigationController is cleared, so the next
                    // controller opens a fresh popup instead of being pushed onto a stack that is
                    // no longer visible.
                    CPPopupManager.Manager(ContextId).SubscribeToBeNotifiedWhenPopupCloses(popupId, new ExecutionBlock(() =>
                    {
                        CleanupNavigationController();
                    }));

                    // Taking the shown controller's navigation controller means later calls push
                    // onto the same popup rather than stacking new popups.
                    NavigationController = ((ViewController)view).NavigationController;
                    _openedPopupIds.Add(popupId);
                    return popupId;
                }
            }
            else
            {
                string popupId = ((RVPopupContentView)view).Show(ResolveRootView());
                _openedPopupIds.Add(popupId);
                // Each content popup gets the same accessibility name so it can be located by UI
                // tooling.
                UIUtility.SetPopUpAccessibilityName(ContextId, popupId, "DataSourceExplorerPopup");
                return popupId;
            }
            // Reached only when a controller was pushed onto an existing stack. Callers that store
            // the returned id receive null in that case.
            return null;
        }

        private void CleanupNavigationController()
        {
            NavigationController = null;
        }

        public CPViewBase RootView
        {
            get; set;
        }
        protected CPViewBase ResolveRootView()
        {
            // An explicitly assigned RootView overrides the context's root view for every popup
            // this class opens.
            if (RootView != null)
            {
                return RootView;
            }
            return RVUtility.RootView(ContextId);
        }

        /// <summary>
        /// Mirrors ShowViewController: with a navigation stack the top controller is popped and
        /// popupId is ignored; without one the popup with that id is closed.
        /// </summary>
        private void PopViewController(string popupId, bool animated)
        {
            if (NavigationController != null)
            {
                NavigationController.PopViewController(animated);
            }
            else
            {
                CPPopupManager.Manager(ContextId).ClosePopup(popupId, animated);
            }
        }

        /// <summary>
        /// Decides whether a data source needs a file-style navigator before its metadata can be
        /// browsed. ShowMetadataBrowser consults this only when no item has been chosen yet.
        /// </summary>
        private bool NeedsCloudFileNavigator(BaseDataSource ds)
        {
            if (NeedsCloudFileNavigatorBlock != null)
            {
                return NeedsCloudFileNavigatorBlock((object)ds);
            }
            return DefaultNeedsCloudFileNavigator(ds);
        }
        /// <summary>
        /// Only the S3 provider key needs the navigator by default.
        /// </summary>
        public static bool DefaultNeedsCloudFileNavigator(BaseDataSource ds)
        {
            return ds.Provider == ProviderKeys.S3ProviderKey;
        }

        /// <summary>
        /// Called when [create item from provider].
        /// </summary>
        /// <param name="provider">The provider.</param>
        private void OnCreateItemFromProvider(ProviderBase provider, bool browseMetadata)
        {
            // Builds a new, unsaved data source for the provider through the helper, with null as
            // the third argument, and continues with the three-argument overload.
            OnCreateItemFromProvider(provider, RPDatasourceHelper.CreateDataSourceForProvider(ContextId, provider, null), browseMetadata);
        }

        public void OnCreateItemFromProvider(ProviderBase provider, BaseDataSource dataSource, bool browseMetadata)
        {
            // completeBlock is the final step shared by every success path: browse the item's
            // metadata, or select the data source directly when browseMetadata is false.
            ObjectBlock completeBlock = (object o) =>
            {
                MetadataBrowserItem browserItem = (MetadataBrowserItem)o;
                if (browseMetadata)
                {
                    ShowMetadataBrowser(browserItem);
                }
                else
                {
                    DataSourceSelected(browserItem);
                }
            };
            // Runs when the provider's connection screen completes. UpdateExistingBlock is
            // notified with true before continuing, and subsite-capable providers detour through
            // AddSubsite when browsing.
            ObjectBlock successBlock = (object r) =>
            {
                MetadataBrowserItem browserItem = (MetadataBrowserItem)r;
                if (UpdateExistingBlock != null)
                {
                    UpdateExistingBlock((bool)true);
                }

                if (browseMetadata && DatasourceUIMetadataRegistry.Instance(ContextId).SupportsSubsites(dataSource.Provider))
                {
                    // completeBlock is handed to AddSubsite so the subsite flow can resume the
                    // normal path once a subsite is picked.
                    AddSubsite(browserItem, provider, completeBlock);
                }
                else
                {
                    completeBlock((object)browserItem);
                }
            };
            // isEditing is false because the data source was just created. A null controller means
            // the provider has no connection screen and is handled below.
            ViewControllerBase viewController = ResolveDataSourceViewController(dataSource, false, successBlock);
            if (viewController != null)
            {
                ShowViewController(viewController);
            }
            else
            {
                // Without a connection screen, only providers with a provider model, S3, Athena,
                // Azure Analysis Services or a cloud provider on the web SDK continue. For any
                // other provider this call shows nothing.
                if (DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForCloudProvider(provider.ActualProvider).ProviderModel != null
                    || provider.ActualProvider == CloudProviderType.Amazon_S3
                    || provider.ActualProvider == CloudProviderType.Amazon_Athena
                    || provider.ActualProvider == CloudProviderType.Azure_Analysis_Services
                    || IsCloudProviderOnWebSDK(ContextId, provider))
                {
                    MetadataBrowserItem browserItem = new MetadataBrowserItem();
                    browserItem.DataSource = dataSource;
                    // The root metadata is fetched directly with no credential step. The error
                    // callback is null, so a failed request produces no callback here.
                    MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, dataSource).GetRoot(browserItem.DataSource, (object metadata) =>
                    {
                        // The root result is wrapped as a DataSourceItemMetadata and routed
                        // exactly as completeBlock would route it.
                        DataSourceItemMetadata dataSourceItemMetadata = new DataSourceItemMetadata((MetadataItem)metadata);
                        browserItem.DataSourceItemMetadata = dataSourceItemMetadata;
                        if (browseMetadata)
                        {
                            ShowMetadataBrowser(browserItem);
                        }
                        else
                        {
                            DataSourceSelected(browserItem);
                        }
                    }
                        , null);
                }
            }
        }



        /// <summary>
        /// Add Subsite.
        /// </summary>
        /// <param name="provider"></param>
        public virtual void AddSubsite(MetadataBrowserItem browserItem, ProviderBase provider, ObjectBlock completeBlock)
        {
            // Passes both values in one list because the block takes a single object besides the
            // completion block. Index 0 is the browser item and index 1 is the provider.
            if (AddSubsiteBlock != null)
            {
                CPList items = new CPList();
                items.Add(browserItem);
                items.Add(provider);
                AddSubsiteBlock(items, completeBlock);
            }
        }
        /// <summary>
        /// Resolves the data source view controller.
        /// </summary>
        /// <param name="datasourceOriginal">The datasource.</param>
        /// <param name="isEditing">if set to <c>true</c> [is editing].</param>
        /// <param name="onCompleted">The on completed.</param>
        /// <returns></returns>
        public ViewControllerBase ResolveDataSourceViewController(BaseDataSource datasourceOriginal, bool isEditing, ObjectBlock onCompleted)
        {
            ViewControllerBase viewController = null;
            // Controllers receive a new DataSource instance rebuilt from datasourceOriginal's JSON
            // dictionary, not the instance that was passed in.
            DataSource datasource = new DataSource((Dictionary<string, object>)datasourceOriginal.ToJson());
            // Fixed provider keys map to dedicated connection screens, and the first matching key
            // wins. All other keys fall through to the registry's metadata factory below.
            if (datasource.Provider == ProviderKeys.SQLServerProviderKey)
            {
                viewController = new RPSqlDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.SSRSProviderKey)
            {
                viewController = new RPSSRSDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.AzureSynapseProviderKey)
            {
                viewController = new RPAzureSynapseDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.AzureSQLProviderKey)
            {
                viewController = new RPAzureSqlDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.SharepointProviderKey)
            {
                viewController = new RPSharePointDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.DynamicsCRMProviderKey)
            {
                viewController = new RPDynamicsCrmDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.MySQLProviderKey)
            {
                viewController = new RPMySqlDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.ODataProviderKey)
            {
                viewController = new RPODataDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.MarketoProviderKey)
            {
                viewController = new RPMarketoDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.PostgresProviderKey)
            {
                viewController = new RPPostgresDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.RedshiftProviderKey)
            {
                viewController = new RPRedshiftDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.SybaseProviderKey)
            {
                viewController = new RPSybaseDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.OracleProviderKey)
            {
                viewController = new RPOracleDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.WebServiceProviderKey)
            {
                viewController = new RPWebResourceDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.SSASProviderKey)
            {
                viewController = new RPSSASDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.RESTProviderKey)
            {
                viewController = new RPRESTDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.BigQueryProviderKey)
            {
                viewController = new RPBigQueryDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.DataDotWorldProviderKey)
            {
                viewController = new RPDataDotWorldDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.AzureAnalysisServicesKey)
            {
                viewController = new RPAzureASDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.GoogleAdsProviderKey)
            {
                viewController = new RPGoogleAdsDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.AthenaProviderKey)
            {
                viewController = new RPAthenaDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.S3ProviderKey)
            {
                viewController = new RPS3DataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else if (datasource.Provider == ProviderKeys.SnowflakeProviderKey)
            {
                viewController = new RPSnowflakeDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
            }
            else
            {
                // The registry entry for the provider builds the controller. A null result is
                // handled by OnCreateItemFromProvider, which then tries fetching root metadata
                // instead.
                viewController = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(datasource.Provider).DataSourceViewController(datasource, isEditing, onCompleted);
            }

            return viewController;
        }

        /// <summary>
        /// Shows the file navigator with identifier.
        /// </summary>
        /// <param name="provider">The provider.</param>
        /// <param name="subsiteId">The appId.</param>
        public void ShowFileNavigatorWithId(ProviderBase provider, string subsiteId)
        {
            // Public entry point that always browses metadata after navigation.
            ShowFileNavigatorWithId(provider, subsiteId, true);
        }
        /// <summary>
        /// Shows the file navigator with identifier.
        /// </summary>
        /// <param name="provider">The provider.</param>
        /// <param name="subsiteId">The appId.</param>
        /// <param name="browseMetadata">if set to <c>true</c> the metadata browser is shown.</param>
        protected void ShowFileNavigatorWithId(ProviderBase provider, string subsiteId, bool browseMetadata)
        {
            // A null provider shows nothing. Otherwise the same provider test as in
            // ExploreDataSource decides between creating an item from the provider and showing the
            // file navigator. This test also checks for a provider model and for a cloud provider
            // on the web SDK.
            if (provider != null)
            {
                if (DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForCloudProvider(provider.ActualProvider).ProviderModel != null
                    || DatasourceUIMetadataRegistry.Instance(ContextId).SupportsSubsites(
                    RPDatasourceHelper.GetProviderFromCloudProviderType(ContextId, provider.ActualProvider)) ||
                    provider.ActualProvider == CloudProviderType.Amazon_S3 ||
                    provider.ActualProvider == CloudProviderType.Amazon_Athena ||
                    provider.ActualProvider == CloudProviderType.Azure_Analysis_Services ||
                    provider.ActualProvider == CloudProviderType.Google_Ads ||
                    IsCloudProviderOnWebSDK(ContextId, provider))
                {
                    OnCreateItemFromProvider(provider, browseMetadata);
                }
                else
                {
                    ShowFileNavigator(provider, subsiteId, browseMetadata);
                }
            }
        }
        /// <summary>
        /// Is a cloud provider on web SDK or not.
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="provider"></param>
        /// <returns></returns>
        public static bool IsCloudProviderOnWebSDK(string contextId, ProviderBase provider) {
            // All three conditions must hold: the SDK is embedded, the provider type is a cloud
            // provider, and the platform is the web SDK.
            return SdkUtility.IsEmbedded() && RPDatasourceHelper.IsCloudProvider(contextId, provider.ActualProvider) && PlatformInfo.Type == PlatformType.WebSdk;
        }
        /// <summary>
        /// Handles the DataSourceSelected event of the mItem control.
        /// </summary>
        /// <param name="mItem">The mItem.</param>
        protected void DataSourceSelected(MetadataBrowserItem mItem)
        {
            // A data source chosen without any item: only the data source and its provider key are
            // filled in before the selection block receives the result.
            var result = new SelectedDataSourceItemInfo();
            result.DataSource = mItem.DataSource;
            result.ProviderType = mItem.DataSource.Provider;
            _selectionBlock(result);
        }
        /// <summary>
        /// Shows the file navigator for a cloud Provider.
        /// </summary>
        /// <param name="provider">The provider.</param>
        /// <param name="subsiteId">The appId.</param>
        /// <param name="browseMetadata">if set to <c>true</c> the metadata browser is shown.</param>
        private void ShowFileNavigator(ProviderBase provider, string subsiteId, bool browseMetadata)
        {
            // The navigator's callback receives a MetadataBrowserItem, which is browsed or
            // selected directly according to browseMetadata. The explorer's current mode is passed
            // to the navigator.
            ShowViewController(new RPCloudFileNavigatorViewController(ContextId, provider, null, null, subsiteId, null, (object m) => {

                if (browseMetadata)
                {
                    ShowMetadataBrowser((MetadataBrowserItem)m);
                }
                else
                {
                    DataSourceSelected((MetadataBrowserItem)m);
                }

            }, _mode));
        }

        /// <summary>
        /// Shows the existing provider's metadata browser
        /// </summary>
        /// <param name="localProvider">The local existing provider.</param>
        /// <param name="catalogData">The catalog Cell data.</param>
        public void ShowExistingProviderMetadataBrowser(RPExistingProvider localProvider, ICatalogDatasourceCellData catalogData)
        {
            // Uses the resource source when present, otherwise the provider's own data source.
            // This is the same preference IsSampleDatasource applies.
            BaseDataSource dataSource = localProvider.ResourceSource == null ? localProvider.DataSource : localProvider.ResourceSource;

            // Accepts either ready DataSourceItemMetadata or a raw MetadataItem, which is wrapped.
            // It attaches the catalog cell data, opens the browser, releases the metadata client
            // and hides the progress indicator.
            ObjectBlock successBlock = (object m) =>
            {
                MetadataBrowserItem browserItem = new MetadataBrowserItem();
                browserItem.DataSource = dataSource;
                browserItem.DataSourceItemMetadata = (m is DataSourceItemMetadata)
                    ? (DataSourceItemMetadata)m : new DataSourceItemMetadata((MetadataItem)m);

                browserItem.CatalogCellData = catalogData;
                ShowMetadataBrowser(browserItem);
                _metadataClient = null;

                ProgressHelper.HideProgress(RelativeView);
            };

            // On failure the client is released, progress is hidden, and a localized error alert
            // built from the error object is shown over the relative view.
            ObjectBlock errorBlock = (object e2) =>
            {
                _metadataClient = null;
                ProgressHelper.HideProgress(RelativeView);
                CPPopupManager.AlertRich(RelativeView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                  RPUIUtility.GetErrorMessage(ContextId, e2), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
            };

            // Without a stored item, the root metadata must be requested, possibly after
            // credential checks. With an item, the metadata is built locally and no request is
            // made.
            if (localProvider.DataSourceItem == null)
            {
                // The client is kept in a field so the request closures can reach it. Both the
                // success and error blocks set it back to null.
                _metadataClient = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, dataSource);
                // get root
                ExecutionBlock requestBlock = () =>
                {
                    // The request is skipped when the user cancelled the progress indicator before
                    // it started.
                    if (!_isCancelled)
                    {
                        // Results are ignored if cancellation happened while the request was in
                        // flight.
                        _metadataClient.GetRoot(dataSource, (object m) =>
                        {
                            if (!_isCancelled)
                            {
                                DataSourceItemMetadataRoot root = null;
                                // The root can arrive either as a raw MetadataItem, which is
                                // wrapped, or already as a DataSourceItemMetadataRoot.
                                if (m is MetadataItem)
                                {
                                    root = new DataSourceItemMetadataRoot((MetadataItem)m);
                                }
                                else if (m is DataSourceItemMetadataRoot)
                                {
                                    root = (DataSourceItemMetadataRoot)m;
                                }
                                // For single-item providers the first child of the root is used as
                                // the item. An empty or null child list is reported through
                                // errorBlock as an error.
                                if (root.IsSingleItemProvider)
                                {
                                    //hosted single query provider, one level down for metadata
                                    _metadataClient.GetChildren(dataSource, root, (object children) =>
                                    {
                                        CPList childrenList = (CPList)children;
                                        if (childrenList == null || childrenList.Count == 0)
                                        {
                                            errorBlock(new ReportPlusError("Unexpected empty result in getChildren"));
                                        }
                                        else
                                        {
                                            successBlock(childrenList[0]);
                                        }
                                    }, errorBlock);
                                }
                                else
                                {
                                    if (localProvider.DataSourceItem != null)
                                    {
                                        root.DataSourceItem = localProvider.DataSourceItem;
                                    }
                                    successBlock(root);
                                }

                            }
                            // Resets the flag after the callback so a later attempt is not blocked
                            // by an earlier cancellation.
                            _isCancelled = false;
                        }, (ReportPlusError e) =>
                        {
                            errorBlock(e);
                        });
                    }
                    // Also reset right after the request is issued, or skipped, so the flag does
                    // not stay set across attempts.
                    _isCancelled = false;
                };

                // Sample sources, provider-based sources and subsite providers request metadata
                // immediately with no credential check. All other sources verify credentials
                // first, with cancellable progress, and run requestBlock on success.
                if (IsSampleDatasource(localProvider) ||
                    DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(dataSource.Provider).IsProviderBaseDataSource ||
                    DatasourceUIMetadataRegistry.Instance(ContextId).SupportsSubsites(RPDatasourceHelper.GetProviderFromCloudProviderType(ContextId, localProvider.ActualProvider)))
                {
                    requestBlock();
                    return;
                }

                VerifyAccountCredentials(dataSource, true, false, requestBlock);

            }
            else
            {
                //CANVIZ-28904: Workaround for BigQuery fake dataset metadata item. We are loading full dataset instead of 2 step (dataset then table) loading.

                DataSourceItemMetadata dataSourceItemMetadata;
                // For BigQuery and data.world, dataset metadata is built by their provider models
                // from the stored source and item.
                if (localProvider.DataSource.Provider == ProviderKeys.BigQueryProviderKey)
                {
                    dataSourceItemMetadata = new DataSourceItemMetadata(BigQueryProviderModel.MetadataItemDataset(localProvider.DataSource, localProvider.DataSourceItem));
                }
                else if (localProvider.DataSource.Provider == ProviderKeys.DataDotWorldProviderKey)
                {
                    dataSourceItemMetadata = new DataSourceItemMetadata(DataDotWorldProviderModel.MetadataItemDataset(localProvider.DataSource, localProvider.DataSourceItem));
                }
                else
                {
                    dataSourceItemMetadata = new DataSourceItemMetadata();
                    dataSourceItemMetadata.DataSource = localProvider.DataSource;
                    dataSourceItemMetadata.DataSourceItem = localProvider.DataSourceItem;
                    string displayName = localProvider.DataSourceItem.Title;
                    // A DisplayName property on the data source overrides the item title. For
                    // example, a title of "Sales" with DisplayName "Q1 Sales" displays "Q1 Sales".
                    if (localProvider.DataSource.Properties.ContainsKey("DisplayName"))
                    {
                        displayName = (string)localProvider.DataSource.Properties.GetObjectValue("DisplayName");
                    }

                    dataSourceItemMetadata.DisplayName = displayName;
                    // The item type marks this metadata as a data-source-level entry.
                    dataSourceItemMetadata.ItemType = "METADATA-ITEM-TYPE-DATASOURCE";
                }

                // successBlock is called synchronously in this branch, so the browser opens
                // without any network request.
                successBlock(dataSourceItemMetadata);
            }

        }

        /// <summary>
        /// Verifies the account credentials.
        /// </summary>
        /// <param name="dataSource">The data source.</param>
        /// <param name="canBeCancelled">if set to <c>true</c> the progress can be cancelled.</param>
        /// <param name="progressDisabledStyleBackground">if set to <c>true</c> the progress uses a disabled style background.</param>
        /// <param name="successBlock">The success block.</param>
        protected void VerifyAccountCredentials(BaseDataSource dataSource, bool canBeCancelled, bool progressDisabledStyleBackground, ExecutionBlock successBlock)
        {
            // Public overload that never shows the "unexpected account" message before asking for
            // credentials again.
            VerifyAccountCredentials(dataSource, canBeCancelled, progressDisabledStyleBackground, false, successBlock);
        }

        private void VerifyAccountCredentials(
            BaseDataSource dataSource,
            bool canBeCancelled,
            bool progressDisabledStyleBackground,
            bool showTryAnotherAccountMessage,
            ExecutionBlock successBlock)
        {
            // The account manager is resolved up front because the error path needs it to ask for
            // credentials.
            IAccountManager accountManager = ServiceProvider.AccountManager(ContextId, dataSource);
            // The closures below reach the instance through this local, which refers to the same
            // object as this.
            RVDataSourceExplorer strongMe = this;
            if (canBeCancelled)
            {
                // With cancellation allowed, the progress cancel action runs
                // CancelSelectDatasource, which sets _isCancelled so pending callbacks stop.
                ProgressHelper.ShowProgress(strongMe.RelativeView, null, () => { CancelSelectDatasource(); }, progressDisabledStyleBackground, true);
            }
            else
            {
                ProgressHelper.ShowProgress(strongMe.RelativeView, null, null, progressDisabledStyleBackground, true);
            }

            // On a verification error that was not cancelled, provider metadata is fetched to
            // choose a recovery. An error alert appears when the provider does not support
            // credentials. Otherwise the user is offered an OAuth authorization for missing
            // scopes, or a credential prompt, optionally preceded by an alert.
            DataLayerErrorBlock errorBlock = (ReportPlusError error) =>
            {
                if (!strongMe._isCancelled)
                {
                    MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, dataSource).GetProviderMetadata((object m) =>
                   {
                       if (m is ProviderMetadata && ((ProviderMetadata)m).CredentialsNotSupported)
                       {
                           ProgressHelper.HideProgress(RelativeView, false);
                           CPPopupManager.AlertRich(RelativeView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                               error.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);

                       }
                       else
                       {
                           ProgressHelper.HideProgress(strongMe.RelativeView);
                           // When the error calls for extra OAuth scopes, the authorization helper
                           // is run with the provider id and the missing scopes. Successful
                           // authorization continues with successBlock, and dismissal does
                           // nothing.
                           if (RPUIUtility.ShouldShowIncrementScopes(error, ContextId))
                           {
                               string providerId = error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_ID);
                               string missingScopesStr = error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_MISSING_SCOPES);
                               // Scopes arrive as one space-separated string. For example, "read
                               // write" becomes a two-element list, and a missing value becomes a
                               // null list.
                               CPReadOnlyList missingScopes = missingScopesStr != null ? ArrayUtility.ToList(NativeStringUtility.Split(missingScopesStr, " ")) : null;
                               RVUtility.Utility(ContextId).CreateOAuthorizeHelper(strongMe.RelativeView, providerId, missingScopes, null,
                                   () =>
                                   {
                                       successBlock();
                                   }, () =>
                                   {

                                   }, false);
                           }
                           else if (showTryAnotherAccountMessage)
                           {
                               // This happens when the user doesn't add the correct account
                               CPPopupManager.Alert(strongMe.RelativeView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                                  NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SignInUnexpectedAccount), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, (o) =>
                                  {
                                      // The credential prompt is shown only after the user
                                      // dismisses the alert.
                                      AskForCredentials(dataSource, accountManager, progressDisabledStyleBackground, successBlock);
                                  });
                           }
                           else
                           {
                               AskForCredentials(dataSource, accountManager, progressDisabledStyleBackground, successBlock);
                           }
                       }
                   }, (object e) =>
                   {
                       CPPopupManager.AlertRich(RelativeView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), RPUIUtility.GetErrorMessage(ContextId, e), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                   });
                }
                // Runs synchronously once the provider-metadata request has started or been
                // skipped, not after that request's callbacks.
                strongMe._isCancelled = false;
            };

            // A delegate, when present, replaces the default verification entirely, and receives
            // the same success and error blocks.
            if (_delegate != null)
            {
                _delegate.VerifyLocalAccountCredentials(RelativeView, dataSource, successBlock, errorBlock);
            }
            else
            {
                DefaultVerifyAccountCredentials(RelativeView, dataSource, progressDisabledStyleBackground, successBlock, errorBlock);
            }
        }

        public static void DefaultVerifyAccountCredentials(CPViewBase relativeView, BaseDataSource dataSource, bool progressDisabledStyleBackground, ExecutionBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            // The account manager is resolved from the view's context. On success progress is
            // hidden before successBlock runs. On failure errorBlock receives the error unchanged.
            IAccountManager accountManager = ServiceProvider.AccountManager(relativeView.ContextId, dataSource);
            accountManager.VerifyConnection(dataSource, () =>
            {
                ProgressHelper.HideProgress(relativeView, false);
                successBlock();
            }, errorBlock);
        }

        private void AskForCredentials(BaseDataSource dataSource, IAccountManager accountManager, bool progressDisabledStyleBackground, ExecutionBlock completed)
        {
            // Builds a credential-selection model for the source. The dashboard id is attached
            // when a dashboard exists, so the model can relate credentials to it.
            SelectCredentialsFactory selectCredentialsFactory = new SelectCredentialsFactory(ContextId, accountManager);
            SelectCredentialsForDatasource selectCredentialsModel = selectCredentialsFactory.CreateModel(dataSource);
            if (_dashboard != null)
            {
                selectCredentialsModel.DashboardId = _dashboard.Identifier;
            }
            // OAuth models go through OAuthSignIn. Every other model gets a credential-selection
            // screen whose completion closes that screen before calling completed.
            if (selectCredentialsModel is SelectOAuthCredentials)
            {
                OAuthSignIn((SelectOAuthCredentials)selectCredentialsModel, dataSource, progressDisabledStyleBackground, completed);

            }
            else
            {

                ViewControllerBase selectCredentialsViewController = RPDatasourceHelper.CreateSelectCredentialsViewController(ContextId, _dashboard, selectCredentialsModel, true, () =>
                {
                    // Prefer pop to false to avoid weird behaviors - e.g. RV-1651. Note this could change in the future
                    PopViewController(_credentialsPopupId, false);
                    completed();
                });
                // When the helper returns no screen, nothing is shown and completed is not called.
                if (selectCredentialsViewController != null)
                {
                    // The popup id is stored so the completion closure can close the screen. When
                    // the screen is pushed onto a navigation stack the id is null, and
                    // PopViewController pops the stack instead.
                    _credentialsPopupId = ShowViewController(selectCredentialsViewController);
                }
            }
        }

        /// <summary>
        /// The default implementation performs no sign-in and continues at once. Subclasses
        /// override it to run an actual OAuth flow.
        /// </summary>
        virtual protected void OAuthSignIn(SelectOAuthCredentials model, BaseDataSource dataSource, bool progressDisabledStyleBackground, ExecutionBlock completed)
        {
            completed();
        }

        /// <summary>
        /// Bound to the progress indicator's cancel action. The flag is read and reset by the
        /// metadata and credential callbacks.
        /// </summary>
        private void CancelSelectDatasource()
        {
            _isCancelled = true;
            ProgressHelper.HideProgress(RelativeView);
        }
        /// <summary>
        /// Id of the credential-selection popup, read by the completion closure in
        /// AskForCredentials.
        /// </summary>
        private string _credentialsPopupId;
        /// <summary>
        /// Set by CancelSelectDatasource and checked and reset to false by the asynchronous request
        /// callbacks.
        /// </summary>
        protected bool _isCancelled;
        /// <summary>
        /// Id of the metadata browser popup, kept so selecting an item can close the browser. It is
        /// null when the browser was pushed onto a navigation stack.
        /// </summary>
        private string _metadataBrowserPopupId;


        /// <summary>
        /// Shows the metadata browser.
        /// </summary>
        /// <param name="browserItem">The browser item.</param>
        public void ShowMetadataBrowser(MetadataBrowserItem browserItem)
        {
            // image doesn't display metadata.
            BaseDataSourceItem item = browserItem.DataSourceItemMetadata.DataSourceItem;
            // Items with an asset skip browsing unless their IsAsset property is present and true.
            // The result carries the metadata's data source, with the browser's data source as the
            // resource source, or just the browser's data source when the metadata has none.
            if (item != null && item.HasAsset)
            {
                SelectedDataSourceItemInfo di = new SelectedDataSourceItemInfo();
                if (browserItem.DataSourceItemMetadata.DataSource == null)
                {
                    di.DataSource = browserItem.DataSource;
                }
                else
                {
                    di.DataSource = browserItem.DataSourceItemMetadata.DataSource;
                    di.ResourceSource = browserItem.DataSource;
                }
                if (browserItem.DataSourceItemMetadata.DataSpec != null)
                {
                    di.DataSpec = (TabularDataSpec)browserItem.DataSourceItemMetadata.DataSpec;
                    // The expiration comes from the tabular data spec, so the selection keeps the
                    // caching window chosen in the browser.
                    di.Expiration = di.DataSpec.Expiration;
                }
                di.DataSourceItem = browserItem.DataSourceItemMetadata.DataSourceItem;
                if (!di.DataSourceItem.Properties.ContainsKey(EngineConstants.IsAssetPropertyName) ||
                    !di.DataSourceItem.Properties.GetBoolValue(EngineConstants.IsAssetPropertyName))
                {
                    _selectionBlock(di);
                    return;
                }
            }
            // Access editing is allowed by default. For an item whose data source supports public
            // links, it is allowed only when a provider can be resolved for that source.
            browserItem.DataSourceItemMetadata.CanEditAllowAccess = true;
            if (browserItem.DataSourceItemMetadata.DataSourceItem != null)
            {
                // A resource item's data source id takes precedence over the item's own id when
                // picking the source to check.
                var itemDataSourceId = browserItem.DataSourceItemMetadata.DataSourceItem.ResourceItem != null ? browserItem.DataSourceItemMetadata.DataSourceItem.ResourceItem.DataSourceId : browserItem.DataSourceItemMetadata.DataSourceItem.DataSourceId;
                BaseDataSource itemDataSource;
                // The browser's own data source is reused when its Id matches. Otherwise the
                // dashboard is searched, and without a dashboard no source is found, leaving
                // access editing allowed.
                if (browserItem.DataSource != null && browserItem.DataSource.Id == itemDataSourceId)
                    itemDataSource = browserItem.DataSource;
                else
                    itemDataSource = _dashboard == null ? null : RPDatasourceHelper.FindDataSourceById(_dashboard, itemDataSourceId);
                if (itemDataSource != null && DataLayerUtility.HasPublicLinkSupport(itemDataSource.Provider, SdkUtility.IsEmbedded()))
                    browserItem.DataSourceItemMetadata.CanEditAllowAccess = RVUtility.Utility(ContextId).ResolveProviderForDataSource(itemDataSource) != null;
            }

            // A source that needs a file navigator and has no chosen item shows the navigator
            // first. For example, an S3 root opens the navigator, and each pick re-enters this
            // method with the chosen item.
            if (NeedsCloudFileNavigator(browserItem.DataSource) && item == null)
            {
                RPFileNavigatorForMetadataProviderModel model = new RPFileNavigatorForMetadataProviderModel(ContextId, browserItem.DataSource, browserItem.DataSourceItemMetadata);
                ShowViewController(new RPCloudFileNavigatorViewController(ContextId, model, GetCloudFileNavigatorTitle(browserItem.DataSource), null, (object m) =>
                {
                    ShowMetadataBrowser((MetadataBrowserItem)m);
                }, _mode));
            }
            else
            {
                // The browser's callbacks pick up the flow from here. A chosen item closes the
                // browser popup, if any, and reaches the selection block. A selected nested data
                // source item is rebuilt into a browser item and browsed recursively.
                GetMetadataBrowserViewForDatasource(browserItem.CatalogCellData, browserItem.DataSource, browserItem.DataSourceItemMetadata, (object o) =>
                {
                    if (_metadataBrowserPopupId != null)
                    {
                        CPPopupManager.Manager(ContextId).ClosePopup(_metadataBrowserPopupId, false);
                        _metadataBrowserPopupId = null;
                    }
                    _selectionBlock(o);
                }, null, (object o) =>
                {
                    SelectedDataSourceItemInfo itemInfo = (SelectedDataSourceItemInfo)o;
                    MetadataBrowserItem newBrowserItem = CreateMetadataBrowserItem(itemInfo);
                    ShowMetadataBrowser(newBrowserItem);
                }
                , (object mb) =>
                {
                    // A non-null browser is shown, with the explorer's Filter copied to it when it
                    // is an RPMetadataBrowserViewControllerBase.
                    if (mb != null)
                    {
                        if (mb is RPMetadataBrowserViewControllerBase)
                        {
                            ((RPMetadataBrowserViewControllerBase)mb).Filter = Filter;
                        }
                        // The popup id is saved so the item-selected callback can close this
                        // browser.
                        _metadataBrowserPopupId = ShowViewController(mb);
                    }
                    else
                    {
                        // A null browser means the provider offers no browser for this item, so
                        // the item is selected directly. The metadata's data source is the data
                        // source and the browser's data source is the resource source.
                        SelectedDataSourceItemInfo di = new SelectedDataSourceItemInfo();
                        di.DataSource = browserItem.DataSourceItemMetadata.DataSource;
                        di.DataSourceItem = browserItem.DataSourceItemMetadata.DataSourceItem;
                        di.ResourceSource = browserItem.DataSource;

                        if (browserItem.DataSourceItemMetadata.DataSpec != null)
                        {
                            di.DataSpec = (TabularDataSpec)browserItem.DataSourceItemMetadata.DataSpec;
                            di.Expiration = di.DataSpec.Expiration;
                        }
                        _selectionBlock(di);
                    }
                });
            }
        }
        /// <summary>
        /// Gets the metadata browser view including cache loading for local providers.
        /// </summary>
        [Obsolete("Do not use in the SDK, check SetupDataSourceItemRoutingHelper instead.")]
        public void GetMetadataBrowserView(BaseDataSourceItem item, ICatalogDatasourceCellData catalogData, IDashboardDocument dashboard, DataSpec dataSpec, ObjectBlock dataSourceItemSelected, DataSourceSelectorTriggerType trigger, ObjectBlock successBlock)
        {
            // The item's data source, and the resource source when the item has a resource item,
            // are looked up in the dashboard by id. The provider of the data source decides how
            // the metadata is built.
            BaseDataSource ds = RPDatasourceHelper.FindDataSourceById(dashboard, item.DataSourceId);
            BaseDataSource resourceSource = null;
            if (item.ResourceItem != null)
            {
                resourceSource = RPDatasourceHelper.FindDataSourceById(dashboard, item.ResourceItem.DataSourceId);
            }
            DataSourceItemMetadata dataSourceItemMetadata;

            // BigQuery, data.world and Salesforce Marketing Cloud build their metadata through
            // their provider models. Other providers get a generic data-source root entry titled
            // with the item's title.
            if (ds.Provider == ProviderKeys.BigQueryProviderKey)
            {
                dataSourceItemMetadata = new DataSourceItemMetadata(BigQueryProviderModel.MetadataItemDataset(ds, item));
            }
            else if (ds.Provider == ProviderKeys.DataDotWorldProviderKey)
            {
                dataSourceItemMetadata = new DataSourceItemMetadata(DataDotWorldProviderModel.MetadataItemDataset(ds, item));
            }
            else if (ds.Provider == ProviderKeys.SalesForceMarketingCloudProviderKey)
            {
                dataSourceItemMetadata = new DataSourceItemMetadata(SalesForceMarketingCloudProviderModel.CreateAccountMetadataItem(ds, item));
            }
            else
            {
                dataSourceItemMetadata = new DataSourceItemMetadataRoot();
                dataSourceItemMetadata.DataSource = ds;
                dataSourceItemMetadata.DataSourceItem = item;
                dataSourceItemMetadata.DisplayName = item.Title;
                dataSourceItemMetadata.ItemType = "METADATA-ITEM-TYPE-DATASOURCE";
            }

            // The caller's data spec is attached to the metadata whatever the provider.
            dataSourceItemMetadata.DataSpec = dataSpec;
            // Both locals are captured by the closures below. metadataBrowser is filled once the
            // browser is built, and popupId once the select-datasources screen opens.
            string popupId = null;
            object metadataBrowser = null;
            // Used only by the select-datasources screen: it closes that screen's popup, if one
            // opened, before forwarding the choice.
            ObjectBlock onSelectItem = delegate (object o)
            {
                if (popupId != null)
                {
                    CPPopupManager.Manager(ContextId).ClosePopup(popupId, false);
                }
                dataSourceItemSelected.Invoke((object)o);
            };
            // The browser works on the resource source when one exists, otherwise on the item's
            // data source. The data spec, catalog data and selection callback pass through
            // unchanged.
            GetMetadataBrowserViewForDatasource(catalogData, resourceSource == null ? ds : resourceSource, dataSourceItemMetadata, dataSourceItemSelected,
                delegate
                {
                    // Clicking "change data source" opens the select-datasources screen over the
                    // browser's view. When the browser is a controller, its navigation controller
                    // is passed along.
                    CPViewBase mbView = null;
                    CPNavigationViewController mbNav = null;
                    if (metadataBrowser is RPViewControllerBase)
                    {
                        mbView = ((RPViewControllerBase)metadataBrowser).View;
                        mbNav = ((RPViewControllerBase)metadataBrowser).NavigationController;
                    }
                    else
                    {
                        mbView = (CPViewBase)metadataBrowser;
                    }
                    RVUtility.Utility(dashboard.ContextId).GetAppManager(dashboard.AppInstanceId).ShowSelectDatasourcesScreen(mbView, mbNav, dashboard, onSelectItem, "", _mode, trigger, null, new StringBlock(delegate (string openedPopupId)
                    {
                        popupId = openedPopupId;
                    }));
                }, null, delegate (object mb)
                {
                    // The browser is built synchronously by GetMetadataBrowserViewForDatasource,
                    // so metadataBrowser is set before the user can click "change data source".
                    metadataBrowser = mb;
                    successBlock(mb);
                });
        }

        public void GetMetadataBrowserViewForDatasource(ICatalogDatasourceCellData catalogData, BaseDataSource datasource, MetadataItem metadataItem, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked, ObjectBlock metadataBrowserBlock, ObjectBlock successBlock)
        {
            // The browser is built synchronously and passed to successBlock at once, and the block
            // may receive null.
            successBlock(GetMetadataBrowserViewForDatasourceInternal(catalogData, datasource, metadataItem, dataSourceItemSelected, changeDataSourceClicked, metadataBrowserBlock));
        }

        private object GetMetadataBrowserViewForDatasourceInternal(ICatalogDatasourceCellData catalogData, BaseDataSource datasource, MetadataItem metadataItem, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked, ObjectBlock metadataBrowserBlock)
        {
            // Closes the top-most popup with animation, whichever popup that is at the time of the
            // call.
            ExecutionBlock closeAndRefreshBlock = () =>
            {
                CPPopupManager.Manager(ContextId).CloseTopMostPopup(true);
            };
            // The registry entry comes from the metadata item's data source provider, not from the
            // datasource argument, which may be a resource source.
            string s = metadataItem.DataSource.Provider;
            // Editing mode is derived solely from the explorer's mode being Edit.
            bool editing = _mode == DataSourceSelectorMode.Edit;
            var metadataBrowser = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(s)
                .MetadataBrowserViewController(dataClientFactory, catalogData, datasource, metadataItem, editing,
                 dataSourceItemSelected, closeAndRefreshBlock, changeDataSourceClicked, metadataBrowserBlock);
            // The fallback is built only when the registry returns no browser and the item is
            // explicitly marked IsAsset true. In every other case null is returned.
            if (metadataBrowser == null && metadataItem.DataSourceItem != null && metadataItem.DataSourceItem.Properties.ContainsKey(EngineConstants.IsAssetPropertyName) &&
                    metadataItem.DataSourceItem.Properties.GetBoolValue(EngineConstants.IsAssetPropertyName))
            {
                metadataBrowser = CreateFallbackMetadataBrowser(metadataItem, catalogData, datasource, editing, dataSourceItemSelected, changeDataSourceClicked, closeAndRefreshBlock);
            }
            // The explorer's mode is applied before returning, and a null browser passes through
            // untouched.
            SetMetadataBrowserMode(metadataBrowser);
            return metadataBrowser;
        }

        protected virtual object CreateFallbackMetadataBrowser(MetadataItem metadataItem, ICatalogDatasourceCellData catalogData, BaseDataSource datasource, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked, ExecutionBlock closeAndRefreshBlock )
        {
            // Default fallback: a visualizer metadata browser built with this explorer's data
            // client factory and context. Subclasses can replace it.
            return new RPVisualizerMetadataBrowserViewController(this.dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked);
        }
        protected virtual void SetMetadataBrowserMode(object metadataBrowser)
        {
            // Only RPBaseMetadataBrowserViewController instances receive the mode. Other browser
            // types are left as they are.
            if (metadataBrowser is RPBaseMetadataBrowserViewController)
            {
                ((RPBaseMetadataBrowserViewController)metadataBrowser).Mode = _mode;
            }
        }

        /// <summary>
        /// Create a MetadataBrowserItem. The url and datasource should contain all the information needed so that we could invoke Native service.
        /// </summary>
        public static MetadataBrowserItem CreateMetadataBrowserItem(
            SelectedDataSourceItemInfo si)
        {
            // The browser item's data source is the resource source when set, while the metadata
            // keeps the plain data source. si.DataSourceItem must be non-null, since its
            // HasTabularData value sets HasData.
            MetadataBrowserItem browserItem = new MetadataBrowserItem() { DataSource = si.ResourceSource == null ? si.DataSource : si.ResourceSource, };
            DataSourceItemMetadata metadata = new DataSourceItemMetadata();
            metadata.DataSource = si.DataSource;
            metadata.DataSourceItem = si.DataSourceItem;
            metadata.DataSpec = si.DataSpec;
            metadata.HasData = si.DataSourceItem.HasTabularData;
            metadata.Expiration = si.Expiration;
            browserItem.DataSourceItemMetadata = metadata;
            return browserItem;
        }

        protected virtual string GetCloudFileNavigatorTitle(BaseDataSource ds)
        {
            // S3 uses a fixed title. Every other provider's title is localized using the provider
            // key as the localization key.
            if (ds.Provider == ProviderKeys.S3ProviderKey)
            {
                // hack since S3 isn't metadata based
                return "S3";
            }
            return NativeEMLocalizeUtil.Localize(ds.Provider);
        }
    }
}
