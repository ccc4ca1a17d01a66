/*
 * Holds the SDK's process-wide settings as static properties. Many setters pass the value straight
 * on, to the data layer context looked up by SdkUtility.SingleSdkContextId, to SdkUtility or to
 * another engine class. A setting therefore takes effect when it is assigned, not when it is read
 * later. Properties with a backing field also keep the last assigned value and return it from
 * their getter. The static constructor runs SdkInternalUtility.StaticInit and then builds the
 * DataSourceRegistry, handing it the same OAuth settings registry that the internal field holds.
 * OAuth registrations made through DataSources therefore land in that shared registry.
 */
using Infragistics.Reveal.Engine;
using Reveal.Engine.Api;
using Reveal.Sdk.Data;
using System.ComponentModel;

namespace Reveal.Sdk
{
    public static class RevealSdkSettings
    {
        /// <summary>
        /// Shared with the DataSourceRegistry built in the static constructor. C# runs this
        /// initializer before the constructor body, so the field is already set when it is handed
        /// over.
        /// </summary>
        internal static Infragistics.Reveal.IOAuthSettingsRegistry oAuthSettingsRegistry = new Infragistics.Reveal.DefaultOAuthSettingsRegistry();

        /// <summary>
        /// Passed as the default argument when LocalDataFilesRootFolder reads the local-file root
        /// folder setting.
        /// </summary>
        private static readonly string _defaultLocalDataFilesRootFolderValue = @"C:\Reveal\Files";

        /// <summary>
        /// Runs after the static field and property initializers and before any member is first
        /// used. StaticInit is called before the registry is created.
        /// </summary>
        static RevealSdkSettings()
        {
            SdkInternalUtility.StaticInit();
            dataSourceRegistry = new DataSourceRegistry(oAuthSettingsRegistry);
        }

        public static CachingConfiguration Caching { get; } = new CachingConfiguration();

        public static ScriptingConfiguration Scripting { get; } = new ScriptingConfiguration();

        /// <summary>
        /// Write-only: the value goes to LValidator.SetL and there is no getter, so it cannot be
        /// read back from here.
        /// </summary>
        public static string License
        {
            set
            {
                LValidator.SetL(value);
            }
        }

        /// <summary>
        /// Nothing is stored in this class. Both accessors go through RevealView, so the getter
        /// returns whatever theme RevealView currently holds.
        /// </summary>
        public static RevealTheme Theme
        {
            get { return RevealView.GetCurrentTheme(); }
            set { RevealView.UpdateRevealTheme(value); }
        }

        /// <summary>
        /// Proxy for ExportUtility.DefaultSdkExportPath, with nothing cached in this class.
        /// </summary>
        public static string DefaultExportPath
        {
            get { return Infragistics.ExportUtility.DefaultSdkExportPath; }
            set { Infragistics.ExportUtility.DefaultSdkExportPath = value; }
        }


        public static VisualizationsConfiguration Visualizations { get; } = new VisualizationsConfiguration();

        /// <summary>
        /// Not cached: each get and each set goes to the local-file provider's settings in the
        /// single SDK context, keyed by the provider's root folder setting name.
        /// </summary>
        public static string LocalDataFilesRootFolder
        {
            get 
            {
                return Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId).Settings.GetProviderSettings(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.LocalFileProviderKey).GetStringProperty(Infragistics.ReportPlus.DataLayer.Providers.Local.LocalDirectoryResourceProvider.SETTING_ROOT_FOLDER, _defaultLocalDataFilesRootFolderValue); }
            set 
            { 
                Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId).Settings.GetProviderSettings(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.LocalFileProviderKey).SetProperty(Infragistics.ReportPlus.DataLayer.Providers.Local.LocalDirectoryResourceProvider.SETTING_ROOT_FOLDER, value);
            }
        }

        public static IRVDataSourceProvider DataSourceProvider { get; set; }

        private static IRVAuthenticationProvider _authenticationProvider;
        /// <summary>
        /// Setting this swaps the context's security layer. Null installs a new
        /// InMemorySecurityLayerService, and any other value is wrapped in SdkSecurityLayerService.
        /// The getter returns only the stored field.
        /// </summary>
        public static IRVAuthenticationProvider AuthenticationProvider
        {
            get
            {
                return _authenticationProvider;
            }
            set
            {
                _authenticationProvider = value;
                // The direct cast requires the context to be a DataLayerContext; any other type
                // throws InvalidCastException.
                var context = (Infragistics.ReportPlus.DataLayer.Engine.DataLayerContext)Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);
                context.SecurityLayer = value == null ? new Infragistics.ReportPlus.DataLayer.InMemorySecurityLayerService() : new SdkSecurityLayerService(value);
            }
        }


        private static ICredentialCatalog _credentialCatalog = null;

        /// <summary>
        /// Hidden from IntelliSense by EditorBrowsable. The setter only stores the value and does
        /// not touch the context.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static ICredentialCatalog CredentialCatalog
        {
            get
            {
                return _credentialCatalog;
            }
            set
            {
                _credentialCatalog = value;
            }
        }

        private static IDataSourceCatalog _dataSourceCatalog = null;

        [EditorBrowsable(EditorBrowsableState.Never)]
        public static IDataSourceCatalog DataSourceCatalog
        {
            get
            {
                return _dataSourceCatalog;
            }
            set
            {
                _dataSourceCatalog = value;
            }
        }

        private static IRVLocalizationProvider _localizationProvider = null;

        public static IRVLocalizationProvider LocalizationProvider
        {
            get
            {
                return _localizationProvider;
            }

            // Stores the provider, then replaces the context's widget localization.
            // GetLocalizationService is called once here, so the wrapped service stays fixed until
            // the property is set again. Null clears widget localization.
            set
            {
                _localizationProvider = value;
                var context = (Infragistics.ReportPlus.DataLayer.Engine.DataLayerContext)Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);
                // When no context is found, the provider is still stored, but the context is left
                // as it was.
                if (context == null) return;

                context.WidgetLocalization = _localizationProvider == null ? null : new SdkWidgetLocalizationService(_localizationProvider.GetLocalizationService());
            }
        }

        public static IRVDataProvider DataProvider { get; set; }

        private static IRVFormattingProvider _formattingProvider = null;

        public static IRVFormattingProvider FormattingProvider
        {
            get
            {
                return _formattingProvider;
            }

            // Null falls back to a new RVBaseFormattingService. The chosen service is applied
            // twice: once converted into the static FormattingDefaultSettings instance, and once
            // wrapped as the context's Formatting service.
            set
            {
                _formattingProvider = value;
                var context = (Infragistics.ReportPlus.DataLayer.Engine.DataLayerContext)Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);

                var newFormattingService = _formattingProvider == null ? new RVBaseFormattingService() : _formattingProvider.GetFormattingService();

                // initializing this to a default one, in order to have things set up as they were before the formatting provider introduction
                Infragistics.ReportPlus.DataLayer.FormattingDefaultSettings.SetSdkInstance(SdkFormattingService.ConvertWrappedToDefaultSettings(newFormattingService));
                context.Formatting = new SdkFormattingService(newFormattingService);
            }
        }

        public static bool EnableBetaFeatures
        {
            get
            {
                return SdkUtility.BetaFeaturesEnabled();
            }

            set
            {
                SdkUtility.SetBetaFeaturesEnabled(value);
            }
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public static bool ServerSideDataSourcesEnabled
        {
            get
            {
                return SdkUtility.ServerSideDataSourcesEnabled;
            }

            // Writes the flag to both SdkUtility and the context's general settings so the two
            // stay equal. The getter reads only SdkUtility.
            set
            {
                SdkUtility.ServerSideDataSourcesEnabled = value;
                Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId).Settings.General.ServerSideDataSourcesEnabled = value;
            }
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public static IDataSourceCatalogSelectionReader DataSourceCatalogSelectionReader
        {
            get; set;
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public static IDataSourceItemPreProcessor DataSourceItemPreProcessor { get; set; }

        public static bool EnableNewCharts
        {
            get
            {
                return SdkUtility.NewChartsEnabled();
            }

            set
            {
                SdkUtility.SetNewChartsEnabled(value);
            }
        }

        public static bool EnableActionsOnHoverTooltip
        {
            get
            {
                return SdkUtility.ActionsOnHoverTooltipEnabled();
            }

            set
            {
                SdkUtility.SetActionsOnHoverTooltipEnabled(value);
            }
        }

        public static bool EnableNewToolbar
        {
            get
            {
                return SdkUtility.NewToolbarEnabled();
            }

            set
            {
                SdkUtility.SetNewToolbarEnabled(value);
            }
        }

        private static int? _maxFilterSize;
        /// <summary>
        /// The value, null included, is both stored and passed to
        /// DataLayerContextManager.SetMaxFilterSize. The getter returns the stored copy.
        /// </summary>
        public static int? MaxFilterSize {
            get => _maxFilterSize; 
            set
            {
                _maxFilterSize = value;
                Infragistics.DataLayerContextManager.SetMaxFilterSize(value);
            }
        }

        private static readonly DataSourceRegistry dataSourceRegistry;
        /// <summary>
        /// Exposes the registry only through its interface. The instance is created once in the
        /// static constructor and cannot be replaced.
        /// </summary>
        public static IDataSourceRegistry DataSources => dataSourceRegistry;

        [EditorBrowsable(EditorBrowsableState.Never)]
        private static bool _useLocalTimeZoneForNamedRanges;
        public static bool UseLocalTimeZoneForNamedRanges
        {
            get { return _useLocalTimeZoneForNamedRanges; }
            // Updates three places in order: the backing field, the context's
            // UseTimeZoneFromUserForNamedRanges setting and SdkUtility. The getter reads only the
            // field.
            set
            {
                _useLocalTimeZoneForNamedRanges = value;
                Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId).Settings.General.UseTimeZoneFromUserForNamedRanges = value;
                SdkUtility.SetUseLocalTimeZoneForNamedRanges(value);
            }
        }
    }

    /// <summary>
    /// Routes data source registration to the single SDK context and OAuth registrations to the
    /// registry passed in, which RevealSdkSettings supplies from its shared oAuthSettingsRegistry.
    /// </summary>
    class DataSourceRegistry : IDataSourceRegistry
    {
        private readonly Infragistics.Reveal.IOAuthSettingsRegistry oauthSettingsRegistry;

        public DataSourceRegistry(Infragistics.Reveal.IOAuthSettingsRegistry oauthSettingsRegistry)
        {
            this.oauthSettingsRegistry = oauthSettingsRegistry;
        }

        public void AddDataSource(Infragistics.ReportPlus.DataLayer.IProviderBase p, IRVDataSourceFactory f)
        {
            var context = (Infragistics.ReportPlus.DataLayer.Engine.DataLayerContext)Infragistics.DataLayerContextManager.Context(SdkUtility.SingleSdkContextId);
            // Registers the provider together with its factory on the context, using the same
            // direct DataLayerContext cast as the settings class.
            context.RegisterProvider(p, f);
        }

        public void RegisterOAuthProviderSettings(string providerKey, Infragistics.Reveal.OAuthProviderSettings settings)
        {
            this.oauthSettingsRegistry.Register(providerKey, settings);
        }

        public void RegisterOAuthClientAppSettings(string providerKey, Infragistics.Reveal.OAuthClientAppSettings settings)
        {
            // Uses the same Register name as the provider settings call, and overload resolution
            // picks the method by the settings type. Both kinds of settings are passed with the
            // providerKey.
            this.oauthSettingsRegistry.Register(providerKey, settings);
        }
    }
}
