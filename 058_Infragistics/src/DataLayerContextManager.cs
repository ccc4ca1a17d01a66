/*
 * Keeps one data layer context per user, built on first request and cached in a static dictionary
 * for the life of the process. Context resolves the user key and, when no context is stored, calls
 * CreateNewContext. That method registers the Excel, Google Sheets and OData providers, lets the
 * configured initializer finish setup, installs settings and starts the cache.
 * SetContextInitializer must run before the first Context or Service call, since both read the
 * initializer unchecked. SingleUserSettingsService hands one shared UserSettings object to every
 * user context.
 */
using Infragistics.Reveal.E2Adapter;
using Infragistics.Reveal.ServiceLocator;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Providers.Csv;
using Infragistics.ReportPlus.DataLayer.Providers.OData;
using Infragistics.ReportPlus.DataLayer.Providers.Excel;
using Infragistics.ReportPlus.DataLayer.Providers.Json;
using Infragistics.ReportPlus.DataLayer.Providers.Local;
using Infragistics.ReportPlus.DataLayer.Providers.Simba;
using Infragistics.ReportPlus.DataLayer.Providers.Sql;
using Infragistics.ReportPlus.DataLayer.Providers.Xml;
using Infragistics.ReportPlus.DataLayer.Providers.Xmla;
using Reveal.Sdk;
using Reveal.Sdk.Data;
using Reveal.Sdk.Data.Excel;
using Reveal.Sdk.Data.OData;
using System;
using System.IO;

namespace Infragistics
{
    /// <summary>
    /// This class manages the different DataLayerContext a WpfDataClient can have.
    /// </summary>
    public class DataLayerContextManager
    {
        /// <summary>
        /// Maps user id to IDataLayerContext; created lazily by Context and never cleared in this
        /// class.
        /// </summary>
        private static CPDictionary _contexts;

        private static DataLayerContextInitializer _initializer;

        /// <summary>
        /// Built once from the initializer and reused by every later context, including contexts
        /// for other users.
        /// </summary>
        private static IEditorSupportService _service;

        /// <summary>
        /// Returns the DataLayerContext for a specific context id.
        /// </summary>
        /// <param name="contextId">The context id.</param>
        /// <returns>IDataLayerContext instance, representing the DataLayerContext.</returns>
        public static IDataLayerContext Context(string contextId)
        {
            // When embedded, context ids a and b both map to _sdkUser and share one context;
            // otherwise each id resolves to its own user through CPContextManager.
            string userId = SdkUtility.IsEmbedded() ?
                "_sdkUser" : CPContextManager.ResolveUserId(contextId);

            IDataLayerContext context = null; 
            if (_contexts == null)
            {
                _contexts = new CPDictionary();
            }
            else if (_contexts.ContainsKey(userId))
            {
                context = (IDataLayerContext) _contexts[userId];
            }
            
            // Also rebuilds when the key exists but holds null; the new context replaces the
            // stored entry.
            if (context == null)
            {
                // The version comes from the utility for this contextId and is handed to the
                // initializer's CompleteSetup.
                string appVersion = RVUtility.Utility(contextId).GetVersion();
                context = CreateNewContext(appVersion);
                _contexts[userId] = context;
            }

            return context;
        }

        /// <summary>
        /// Allows setting some custom logic for configuring the context.
        /// </summary>
        /// <param name="i">The initializer used to complete the setup of new contexts.</param>
        public static void SetContextInitializer(DataLayerContextInitializer i)
        {
            // Contexts already cached and an editor service already built keep what the earlier
            // initializer produced.
            _initializer = i;
        }
        
        /// <summary>
        /// The logic for how to create a new DataLayerContext.
        /// </summary>
        private static IDataLayerContext CreateNewContext(string appVersion)
        {
            bool isSdk = SdkUtility.IsEmbedded();
            
            // Service() runs here, so the first context build also creates the editor service if
            // nothing has yet.
            DataLayerContext dlc = new DataLayerContext(isSdk, Service());
            dlc.SecurityLayer = new InMemorySecurityLayerService();
            dlc.RegisterProvider(new ExcelDataProvider(), new RVExcelDataSourceFactory());
            dlc.RegisterProvider(new GoogleSheetDataProvider(), new RVGoogleSheetDataSourceFactory());
            dlc.RegisterProvider(new ODataProvider(), new ODataDataSourceFactory());
            // Runs after the three providers are registered and before the settings below. The
            // user settings service and local root folder therefore end up as set below, even if
            // CompleteSetup assigns them.
            ResolveInitializer().CompleteSetup(dlc, appVersion);
            
            dlc.UserSettingsService = new SingleUserSettingsService();
            // Local files resolve under DashboardData beside the executing assembly, e.g. an
            // assembly in C:\App\bin gives C:\App\bin\DashboardData.
            dlc.Settings.GetProviderSettings(ProviderKeys.LocalFileProviderKey)
                .SetProperty(LocalDirectoryResourceProvider.SETTING_ROOT_FOLDER, Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + "\\DashboardData");

            // A static flag, so it applies to the whole process, not just this context.
            CsvParser.AllowAdditionalLoaders = true;

            dlc.ServiceLocatorFactory = new ServiceLocatorFactory();
            // The cache is started last, once the context is fully configured.
            dlc.Cache.Start();
            return dlc;
        }

        private static DataLayerContextInitializer ResolveInitializer()
        {
            return _initializer;
        }
        
        public static IEditorSupportService Service()
        {
            if (_service == null)
            {
                _service = ResolveInitializer().CreateEditorService();
            }

            return _service;
        }

        public static IEditorSupportService EditorService()
        {
            return Service();
        }

        /// <summary>
        /// Configures the maximum number of filter elements that can be downloaded in a widget.
        /// Please use it with caution as it affects the performance of the system!
        /// </summary>
        public static void SetMaxFilterSize(int? maxElements)
        {
            // Creates the single SDK context if needed; the cast holds because CreateNewContext
            // always installs a SingleUserSettingsService, and null is stored as is.
            IDataLayerContext dlc = Context(SdkUtility.SingleSdkContextId);
            ((SingleUserSettingsService)dlc.UserSettingsService).SetMaxElements(maxElements);
        }
    }

    public class SingleUserSettingsService : IUserSettingsService
    {

        readonly UserSettings userSettings;
        public SingleUserSettingsService()
        {
            userSettings = new UserSettings();
            int million = 1000000;
            
            // CEF and UWP hosts allow 1,000,000 in-memory cells; every other platform allows
            // 10,000,000.
            if (PlatformInfo.Type == PlatformType.CEF || PlatformInfo.Type == PlatformType.UWP)
            {
                userSettings.MaxInMemoryCells = million;
            }
            else
            {
                userSettings.MaxInMemoryCells = 10 * million;
            }
        }

        public void SetMaxElements(int? maxElements)
        {
            userSettings.MaxFilterSize = maxElements;
        }

        /// <summary>
        /// userContext is ignored: every caller gets the same mutable UserSettings, so
        /// SetMaxElements affects all of them.
        /// </summary>
        public UserSettings GetUserSettings(IDataLayerUserContext userContext)
        {
            return userSettings;
        }
    }
}
