using Infragistics.Clouds.SDK;
using Infragistics.Clouds.SDK.Extensions;
using Infragistics.Clouds.WPF;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;
using Microsoft.Win32;
using System;
using System.Linq;
using System.Web;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using System.Windows.Input;
using Reveal.UI.Controls.DataVisualization;
using Infragistics.ReportPlus.RestClient;
using Reveal.UI.Controls.Dialogs.Parameters;
using Reveal.UI.Controls;

namespace Infragistics
{
  /// <summary>
  /// <see cref="RVUtility"/> helper resolved per context.
  /// </summary>
  public abstract class RVUtility
  {
    /// <summary>
    /// The flag is static, so it is shared by every context in the process; any instance
    /// constructed sets it for all of them.
    /// </summary>
    private static bool _isProduction = false;

    /// <summary>
    /// Context manager value
    /// </summary>
    public const string ContextManagerKey = "RPAppUtility";

    /// <summary>Retrieves the RVUtility instance for the given context id.</summary>
    /// <param name="contextId">The context id to retrieve.</param>
    /// <returns>Returns the RVUtility instance.</returns>
    public static RVUtility Utility(string contextId)
    {
      // The cast throws if the manager registered under ContextManagerKey for this context is not
      // an RVUtility, and the method returns null when the resolved manager is null.
      return (RVUtility)CPContextManager.ResolveManager(contextId, ContextManagerKey);
    }

    /// <summary>Retrieves the root view for the current context of the RVUtility object.</summary>
    /// <param name="contextId">The context id to retrieve.</param>
    /// <returns>Returns RootView.</returns>
    public static CPViewBase RootView(string contextId)
    {
      // Utility returns null when no manager is registered, so this call then throws rather than
      // returning null.
      return Utility(contextId).RootView();
    }

    /// <summary>Retrieves instance of RPApp for the key we provided.</summary>
    /// <param name="key">The key to retrieve.</param>
    /// <returns>Returns the application.</returns>
    public abstract IRPApp GetAppManager(string key);

    /// <summary>Retrieves new dashboard document.</summary>
    /// <returns>Returns the dashboard document.</returns>
    public abstract IDashboardDocument CreateNewDashboard();

    /// <summary>Retrieves the saved dashboard.</summary>
    /// <param name="json">Json structure.</param>
    /// <returns>Returns the dashboard document.</returns>
    public abstract IDashboardDocument LoadDashboard(CPJSONObject json);

    /// <summary>Retrieves new <see cref="RVUtility"/> object instance for the given context.</summary>
    /// <param name="contextId">The context id to resolve.</param>
    public RVUtility(string contextId)
    {
      _contextId = contextId;
      // Every construction forces the shared flag back to true, which undoes an earlier
      // SetProduction(false) made for any context; a subclass that needs false must set it again
      // after the base constructor runs.
      SetProduction(true);
    }

    /// <summary>Sets the isProduction flag.</summary>
    /// <param name="v">The new value for the flag.</param>
    protected static void SetProduction(bool v)
    {
      _isProduction = v;
    }

    /// <summary>Retrieves production flag.</summary>
    /// <returns>Returns production flag value.</returns>
    public static bool IsProduction()
    {
      return _isProduction;
    }

    private string _contextId;

    /// <summary>Gets the context id.</summary>
    /// <returns>context id</returns>
    public string ContextId
    {
      get
      {
        return _contextId;
      }
    }

    /// <summary>Provides the implementation for resolving a data service endpoint for a catalog item Uri.</summary>
    /// <param name="itemId">The catalog item Uri.</param>
    /// <returns>The data service endpoint data, or null if not resolved.</returns>
    public virtual ICatalogItemMetadata ResolveCatalogItemMetadata(string itemId)
    {
      return null;
    }

    /// <summary>Provides the implementation for resolving a data service endpoint for a catalog item Uri.</summary>
    /// <param name="itemId">The catalog item Uri.</param>
    /// <param name="block">The block invoked with the result.</param>
    public virtual void ResolveCatalogItemMetadataAndRun(string itemId, ObjectBlock block)
    {
      // The default implementation calls the block synchronously with null, matching the null
      // returned by ResolveCatalogItemMetadata, so callers must treat null as "not resolved"
      // rather than wait for a later result.
      block(null);
    }

    /// <summary>Retrieves data catalog datasource data.</summary>
    /// <param name="dsItem">Datasource.</param>
    /// <param name="dashboard">Dashboard.</param>
    /// <param name="resultBlock">Error or success.</param>
    public virtual void GetDataCatalogDataSourceData(BaseDataSourceItem dsItem, IDashboardDocument dashboard, ObjectBlock resultBlock)
    {
      // The default completes at once with a null result, so callers that chain on this block
      // still proceed when no data catalog is supported.
      resultBlock(null);
    }

    /// <summary>Retrieves formatting default settings.</summary>
    /// <returns>Returns formatting default settings.</returns>
    public virtual Infragistics.ReportPlus.DataLayer.FormattingDefaultSettingsBase ResolveUserFormattingSettings()
    {
      return Infragistics.ReportPlus.DataLayer.FormattingDefaultSettings.UserInstance();
    }

    /// <summary>Creates a data source explorer.</summary>
    /// <param name="dataClientFactory">The <see cref="IDataClientFactory"/> to be used for fetching data.</param>
    /// <param name="relativeView">The view from which the explorer will be launched from.</param>
    /// <param name="dashboard">The <see cref="IDashboardDocument"/> instance being used to configure explorer.</param>
    /// <param name="selectionBlock">The callback to execute when datasource is selected.</param>
    /// <returns>A new instance of datasource explorer object.</returns>
    public virtual RVDataSourceExplorer CreateDataSourceExplorer(IDataClientFactory dataClientFactory, CPViewBase relativeView, 
      IDashboardDocument dashboard, DataSourceSelectorMode mode, ObjectBlock selectionBlock)
    {
      // The explorer is bound to this instance's ContextId rather than one supplied by the caller.
      return new RVDataSourceExplorer(dataClientFactory, ContextId, relativeView, dashboard, mode, selectionBlock);
    }

    /// <summary>Determines whether Map Uses Personal Provider or the Geographic.</summary>
    /// <returns>Returns boolean based on flag.</returns>
    public virtual bool MapUsesPersonalProvider()
    {
      return true;
    }

    /// <summary>Registers the dashboard notifications.</summary>
    /// <param name="dashboardId">Dashboard id.</param>
    /// <param name="callback">Callback delegate.</param>
    /// <returns>Returns the key we will later use to unregister the notifications.</returns>
    public virtual string RegisterForDashboardNotifications(string dashboardId, IDashboardFileDelegate callback)
    {
      // A null key means no registration was made; callers pass it back to
      // UnregisterDashboardNotifications, whose default ignores it.
      return null;
    }

    /// <summary>Unregisters the notifications.</summary>
    /// <param name="key">Key.</param>
    /// <param name="dashboardId">Dashboard id.</param>
    public virtual void UnregisterDashboardNotifications(string key, string dashboardId)
    {
    }

    /// <summary>Determines whether [can user request access to dashboard author] [the specified dashboard].</summary>
    /// <param name="dashboard">Dashboard.</param>
    /// <param name="datasource">Datasource.</param>
    /// <param name="dsItem">Datasource id.</param>
    /// <returns></returns>
    public virtual bool CanUserRequestAccessToDashboardAuthor(IDashboardDocument dashboard,
      BaseDataSource datasource, BaseDataSourceItem dsItem)
    {
      return false;
    }

    /// <summary>Retrieves the application's root view.</summary>
    /// <returns>Root view</returns>
    public virtual CPViewBase RootView()
    {
      return null;
    }

    /// <summary>Gets the embed version</summary>
    /// <returns>Version</returns>
    public virtual string GetVersion()
    {
      return global::Reveal.Sdk.SdkUtility.GetEmbedVersion();
    }

    /// <summary>Platform and version string the dashboard is saved with.</summary>
    /// <returns>Platform signature</returns>
    public virtual string GetSavedWith()
    {
      // The result is the platform, one space, then the embed version, for example "wpf" and
      // version "1.2.3" give "wpf 1.2.3".
      String versionPlatform = "wpf";
      String version = global::Reveal.Sdk.SdkUtility.GetEmbedVersion();
      String savedWith = versionPlatform + " " + version;
      return savedWith;
    }

    /// <summary>Fallback logo name to use when none is provided for a dashboard.</summary>
    /// <returns>Logo name</returns>
    public virtual String GetDefaultDashboardExportLogoName()
    {
      return null;
    }

    /// <summary>Extends the widget view overflow items.</summary>
    /// <param name="relativeView">The relative view.</param>
    /// <param name="items">The items.</param>
    /// <param name="widgetWrapper">The widget wrapper.</param>
    /// <param name="closePopupBlock">The close popup block.</param>
    /// <param name="callback">The callback.</param>
    /// <returns>Count of items added</returns>
    public virtual int ExtendWidgetViewOverflowItems(CPViewBase relativeView, CPList items, object widgetWrapper, ExecutionBlock closePopupBlock, CallbackBlock callback)
    {
      return 0;
    }

    /// <summary>Handles the cloud error.</summary>
    /// <param name="relativeView">The relative view.</param>
    /// <param name="request">The request.</param>
    /// <param name="error">The error that occured.</param>
    /// <returns>True if cloud error was handled. False otherwise.</returns>
    public virtual bool HandleCloudError(CPViewBase relativeView, IRequest request, CloudError error)
    {
      return false;
    }

    /// <summary>Copies a native image to the clipboard.</summary>
    /// <param name="image">The image.</param>
    /// <param name="relView">The relative view.</param>
    public virtual void CopyNativeImageToClipboard(BitmapSource image, CPViewBase relView)
    {
      // Showing the alert depends only on the returned boolean; a failed copy is not otherwise
      // reported to the caller.
      if (!NativeImageUtility.CopyImageToClipboard(image))
      {
        RVUtility.ShowCopyToClipboardError(relView);
      }
    }

    protected static void ShowCopyToClipboardError(CPViewBase relView)
    {
      // The alert has a single localized OK button and no callbacks, so dismissing it triggers
      // nothing.
      CPPopupManager.Alert(relView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CopyToClipboardErrorMessage), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CopyToClipboardFirefoxMessage), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
    }

    /// <summary>Retrieves the "Powered by" text.</summary>
    /// <returns>An empty string</returns>
    public virtual String GetPoweredByText()
    {
      return "";
    }

    public static readonly string RevealBiIO = "vendor.example";

    /// <summary>Localizes some key, replacing any product string appropriately.</summary>
    /// <param name="key">The key to localize.</param>
    /// <returns>The localized text.</returns>
    public virtual String LocalizeProductString(String key)
    {
      // Every "%P" placeholder in the localized text is replaced with "RevealSdk"; text that has
      // no placeholder is returned unchanged.
      return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(key), "%P", "RevealSdk");
    }

    /// <summary>Completes the navigation to another dashboard.</summary>
    /// <param name="targetDashboardId">The target dashboard id.</param>
    /// <param name="dashParams">The dashboard parameters.</param>
    public virtual void CompleteDashboardNavigation(String targetDashboardId, DashboardViewParameters dashParams)
    {
    }

    /// <summary>Creates the link provider web view controller.</summary>
    /// <param name="cloudProviderType">Type of the cloud provider.</param>
    /// <param name="resource">The resource.</param>
    /// <param name="resultBlock">The result block.</param>
    /// <returns>Returns the view controller</returns>
    public virtual ViewControllerBase CreateLinkProviderWebViewController(CloudProviderType cloudProviderType, string resource, ObjectBlock resultBlock)
    {
      return null;
    }

    /// <summary>Creates the generic o authorize sign in web view controller.</summary>
    /// <param name="oauthProvider">The oauth provider.</param>
    /// <param name="handler">The handler.</param>
    /// <param name="errorHandler">The error handler.</param>
    /// <returns>Returns view controller</returns>
    public virtual ViewControllerBase CreateGenericOAuthSignInWebViewController(OAuthProvider oauthProvider,
      ObjectBlock handler, ErrorBlock errorHandler)
    {
      return null;
    }

    /// <summary>Resolves the provider.</summary>
    /// <param name="info">Provider type.</param>
    /// <param name="notifyUserFileChanged">false means suppress user notification about the provider file having changed</param>
    /// <returns>Returns provider base</returns>
    public virtual ProviderBase ResolveProvider(object info, bool notifyUserFileChanged)
    {
      return null;
    }

    /// <summary>Resolves the provider for the datasource type.</summary>
    /// <param name="ds">The datasource.</param>
    /// <returns>The provider base.</returns>
    public virtual ProviderBase ResolveProviderForDataSource(BaseDataSource ds)
    {
      return null;
    }

    /// <summary>Resolves the provider reportPlus.</summary>
    /// <returns>Returns provider reportPlus</returns>
    public virtual ProviderReportPlus ResolveProviderReportPlus()
    {
      return null;
    }

    /// <summary>Resolves the provider for the given id.</summary>
    /// <param name="providerId">Provider type.</param>
    /// <returns>Returns provider base</returns>
    public virtual ProviderBase ResolveProviderForId(string providerId)
    {
      return null;
    }

    /// <summary>Determines whether provider is login provider.</summary>
    /// <param name="provider">Provider type </param>
    /// <returns>Returns boolean</returns>
    public virtual bool IsLoginProvider(ProviderBase provider)
    {
      return false;
    }

    /// <summary>Determines whether provider id is login provider.</summary>
    /// <param name="providerId">Provider type as string</param>
    /// <returns>Returns boolean</returns>
    public virtual bool IsLoginProviderIdentifier(string providerId)
    {
      return false;
    }

    /// <summary>Completes the o auth login.</summary>
    /// <param name="dataSource">The data source.</param>
    /// <param name="item">The item.</param>
    /// <param name="onComplete">The on complete.</param>
    public virtual void CompleteOAuthLogin(BaseDataSource dataSource, object item, ObjectBlock onComplete)
    {
    }

    /// <summary>Sets the data source assignment.</summary>
    /// <param name="resourceId">Id of data source resource.</param>
    /// <param name="securityId">Security Id of data source resource.</param>
    /// <param name="success">On Assignment completion.</param>
    public virtual void SetDataSourceAssignment(string resourceId, string securityId, ExecutionBlock success)
    {
      // The default runs the continuation synchronously so that flows waiting on the assignment
      // keep going when nothing needs to be assigned.
      success();
    }

    /// <summary>Gets the duplicated data source.</summary>
    /// <param name="dataSource">The data source.</param>
    /// <param name="isEdited">if set to <c>true</c> [is edited].</param>
    /// <returns>Datasource</returns>
    public virtual BaseDataSource GetDuplicatedDataSource(BaseDataSource dataSource, bool isEdited)
    {
      return null;
    }

    /// <summary>Adds the data source.</summary>
    /// <param name="dataSource">The data source.</param>
    /// <param name="completed">Completed block.</param>
    public virtual void AddDataSource(BaseDataSource dataSource, ExecutionBlock completed)
    {
      // The default adds nothing but still completes, so callers never hang waiting for this
      // block.
      completed();
    }

    /// <summary>Creates the o authorize helper.</summary>
    /// <param name="relativeView">The relative view.</param>
    /// <param name="identifier">The identifier.</param>
    /// <param name="scopes">The scopes.</param>
    /// <param name="token">The token.</param>
    /// <param name="handler">The handler.</param>
    /// <param name="cancelHandler">The cancel handler.</param>
    /// <param name="transparentBackground">if set to <c>true</c> [transparent background].</param>
    /// <returns>Returns oAuth helper</returns>
    public virtual object CreateOAuthorizeHelper(CPViewBase relativeView, string identifier, CPReadOnlyList scopes, TokenState token, ExecutionBlock handler, ExecutionBlock cancelHandler, bool transparentBackground)
    {
      return null;
    }

    /// <summary>Creates the provider request.</summary>
    /// <param name="provider">The provider.</param>
    /// <param name="completed">The completed.</param>
    /// <param name="error">The error.</param>
    /// <returns>Returns Request </returns>
    public virtual Request CreateUpsertProviderRequest(ProviderBase provider, ExecutionBlock completed, ExecutionBlock error)
    {
      // The default reports failure through the error block before it returns null; callers get
      // the error callback synchronously and must not also expect completed.
      error();
      return null;
    }

    /// <summary>Get the cloud log in view controller.</summary>
    /// <param name="datasourceId">Cloud data source id.</param>
    /// <param name="cloudProviderType">Cloud provider type.</param>
    /// <param name="signInNewTab">Sign in using new tab.</param>
    /// <param name="resource">The resource to be accessed.</param>
    /// <param name="resultBlock">On retrieval callback.</param>
    /// <returns>Returns ViewControllerbase.</returns>
    public virtual ViewControllerBase GetCloudLoginViewController(string datasourceId
        , CloudProviderType cloudProviderType, bool signInNewTab, string resource
        , ObjectBlock resultBlock)
    {
      return null;
    }

    /// <summary>Validates the cloud file public link.</summary>
    /// <param name="allowAccess">Whether access is allowed.</param>
    /// <param name="ds">The data source instance.</param>
    /// <param name="dsItem">The data source item instance.</param>
    /// <param name="successBlock">On success block.</param>
    /// <param name="errorHandler">On error block.</param>
    public virtual void ValidateCloudFilePublicLink(bool allowAccess, BaseDataSource ds, BaseDataSourceItem dsItem
        , ObjectBlock successBlock, ObjectBlock errorHandler)
    {
    }

    public static string RevealSamplesUrl()
    {
      return "http://dl.vendor.example/reportplus/reveal/samples/Samples.xlsx";
    }

    public static string RevealOnboardingUrl()
    {
      return "https://dl.vendor.example/reveal/sampledata/OnboardingSamples.xlsx";
    }

    /// <summary>Clears the cache.</summary>
    /// <param name="successBlock">Callback after cache is cleared.</param>
    /// <param name="errorBlock">Error callback.</param>
    public void ClearDataLayerCache(ExecutionBlock successBlock, ObjectBlock errorBlock)
    {
      // The cache cleared is the data layer context for this instance's ContextId, not for every
      // context.
      DataLayerContextManager.Service().ClearCache(DataLayerContextManager.Context(ContextId),
        new Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock(() =>
        {
          // Both callbacks are optional, so a null block is skipped rather than invoked.
          if (successBlock != null)
            successBlock();
        }),
        new Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock((error) =>
        {
          if (errorBlock != null)
            errorBlock(error);
          // The error is logged even when a handler is supplied, and logging happens after the
          // handler has run.
          LoggerFactory.Instance.GetLogger().Error("Error clearing cached data: {}", error);
        }));
    }

    public virtual void AddViewDashboardPropertiesOverflowItem(CPViewBase relativeView, IDashboardDocument dashboard, CPList items)
    {
    }

    public virtual void AddFavoriteOverflowItemForDashboard(string dashboardId, CPList items)
    {
    }

    public virtual void ShowSelectCredentialsViewController(CPViewBase view, CPNavigationViewController navigationController, SelectCredentialsForDatasource credentials, ExecutionBlock block, bool existingDataSource, bool connectingWidget)
    {
      // This goes through the overridable factory, so a subclass that overrides
      // CreateSelectCredentialsViewController also changes what gets pushed here.
      ViewControllerBase vc = CreateSelectCredentialsViewController(credentials, block, existingDataSource, connectingWidget);
      // A null view controller returned by an override would be pushed as it is; overrides must
      // return a controller.
      navigationController.PushViewController(vc);
    }

    /// <summary>Creates a select credentials view controller.</summary>
    /// <param name="credentials">The data source + item to confirm</param>
    /// <param name="block">The block to invoke after click ok</param>
    /// <param name="connectingWidget">true if the credentials are for a widget that references a visualization, false otherwise</param>
    /// <returns>A select credentials view controller.</returns>
    public virtual ViewControllerBase CreateSelectCredentialsViewController(SelectCredentialsForDatasource credentials, ExecutionBlock block, bool existingDataSource, bool connectingWidget)
    {
      return new RPSelectCredentialsViewController(ContextId, credentials, block, existingDataSource, connectingWidget);
    }

    public virtual string ShowCredentialsViewController(CPViewBase relativeView, ViewControllerBase vc)
    {
      // The returned string is whatever the popup manager returns for the modal dialog and is
      // passed back unchanged.
      return CPPopupManager.ShowTallScreenModalDialog(relativeView, vc, true);
    }

    public virtual void UpdatePublicLinkInCatalogDataSource(IDashboardDocument dashboard, BaseDataSourceItem resourceItem, string newPublicLink, ExecutionBlock continuation)
    {
      // The default leaves the catalog as it is but still runs the continuation, so the calling
      // flow finishes.
      continuation();
    }

    /// <summary>Determines whether client side dashboard export is enabled.</summary>
    /// <returns>Returns boolean</returns>
    public virtual bool ClientSideExportDashboardEnabled()
    {
      return global::Reveal.Sdk.SdkUtility.ClientSideExportDashboardEnabled();
    }

    /// <summary>Determines whether the new Toolbar is enabled.</summary>
    /// <returns>Returns boolean</returns>
    public virtual bool ToolbarEnabled()
    {
      return global::Reveal.Sdk.SdkUtility.NewToolbarEnabled();
    }

    /// <summary>Determines whether the new Charts is enabled.</summary>
    /// <returns>Returns boolean</returns>
    public virtual bool DataChartsEnabled()
    {
      return global::Reveal.Sdk.SdkUtility.NewChartsEnabled();
    }

    /// <summary>Determines whether the new Gauges chart is enabled.</summary>
    /// <returns>Returns boolean</returns>
    public virtual bool DataChartsGaugesEnabled()
    {
      // The gauges need both the new-charts switch and the beta-features switch; the new-charts
      // switch by itself is not enough.
      return global::Reveal.Sdk.SdkUtility.NewChartsEnabled() && global::Reveal.Sdk.SdkUtility.BetaFeaturesEnabled();
    }

    public virtual bool DataChartsScatterEnabled()
    {
      return global::Reveal.Sdk.SdkUtility.NewChartsEnabled();
    }

    public virtual bool DataChartsSlicedEnabled()
    {
      return global::Reveal.Sdk.SdkUtility.NewChartsEnabled();
    }

    public virtual bool DataPieChartEnabled()
    {
      // The pie chart needs the same two switches as the gauges, while scatter and sliced charts
      // need only new charts.
      return global::Reveal.Sdk.SdkUtility.NewChartsEnabled() && global::Reveal.Sdk.SdkUtility.BetaFeaturesEnabled();
    }

    /// <summary>Determines whether the SupportsDataDotWorldDatasource enabled.</summary>
    /// <returns>Returns boolean</returns>
    public virtual bool SupportsDataDotWorldDatasource()
    {
      return false;
    }

    public virtual bool IsProviderEnabled(string key)
    {
      return false;
    }

    /// <summary>Gets the help list for Visualization editor screen.</summary>
    /// <returns>list of objects</returns>
    public virtual CPList GetVisualizationEditorHelpList()
    {
      return new CPList();
    }

    /// <summary>Gets the help list for Dashboard editor screen.</summary>
    /// <returns>list of objects</returns>
    public virtual CPList GetDashboardEditorHelpList()
    {
      return new CPList();
    }

    /// <summary>Gets the help list for cloud files sharing.</summary>
    /// <returns>list of help objects</returns>
    public virtual CPList GetCloudFilesSharingHelpList(bool isSpreadSheet)
    {
      return new CPList();
    }

    /// <summary>Gets the help list for SpreadhSheet editor.</summary>
    /// <returns>list of objects</returns>
    public virtual CPList GetSpreadhSheetHelpList()
    {
      return new CPList();
    }

    /// <summary>Opens the help URL.</summary>
    /// <param name="url"></param>
    public virtual void OpenHelpUrl(string url)
    {
    }

    public static bool IsMyAnalyticsEnabled(string contextId)
    {
      // The contextId is not used; the answer depends only on whether the SDK is running embedded,
      // and it is true only when it is not.
      return !global::Reveal.Sdk.SdkUtility.IsEmbedded();
    }

    /// <summary>
    /// Determines whether grayscale widget loading indicator is supported
    /// </summary>
    /// <returns></returns>
    public virtual bool SupportsGrayScaleWidgetLoadingIndicator()
    {
      return false;
    }

    public virtual bool ActionsOnHoverTooltipEnabled()
    {
      return global::Reveal.Sdk.SdkUtility.ActionsOnHoverTooltipEnabled();
    }

    public virtual bool SupportsAIVisualizationData()
    {
      return false;
    }

    public virtual String GetAIName() 
    {
      return "AI";
    }

    /// <summary>
    /// Maximum supported cells supported for a given operation
    /// </summary>
    public static readonly int MaxCellsRestriction = 100000;

    public static bool IsHighlightedDataSupported(VisualizationType vizType)
    {
      // The listed types return false, and any type not listed, including one added to the enum
      // later, falls through to true; a new type that cannot show highlighted data has to be added
      // to this list.
      switch (vizType)
      {
        case VisualizationType.BubbleChart:
        case VisualizationType.CandlestickChart:
        case VisualizationType.CompositeChart:
        case VisualizationType.DoughnutChart:
        case VisualizationType.OHLC_Chart:
        case VisualizationType.PieChart:
        case VisualizationType.PolarLineChart:
        case VisualizationType.RadialLineChart:
        case VisualizationType.ScatterChart:
        case VisualizationType.LabelGauge:
        case VisualizationType.Grid:
        case VisualizationType.Image:
        case VisualizationType.JSExtension:
        case VisualizationType.Map:
        case VisualizationType.HeatMap:
        case VisualizationType.SingleRow:
        case VisualizationType.RawData:
        case VisualizationType.Indicator:
        case VisualizationType.IndicatorTarget:
        case VisualizationType.Pivot:
        case VisualizationType.Sparkline:
        case VisualizationType.TextBox:
        case VisualizationType.ScriptR:
        case VisualizationType.ScriptPython:
        case VisualizationType.ChoroplethMap:
        case VisualizationType.ScatterMap:
          return false;
        default:
          return true;
      }
    }
  }
}
