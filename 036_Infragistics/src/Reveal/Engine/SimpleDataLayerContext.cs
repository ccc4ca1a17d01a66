/*
 * Implements the data-layer context from services handed to Wire plus a few it creates itself. It
 * answers provider lookups from two id-keyed dictionaries and a content-type index. The
 * parameterless constructor leaves everything unset, so Wire must run before any lookup; until
 * then the dictionaries are null and lookups throw. Wire stores its inputs, creates default task,
 * event-tracking, file-system, dataset, formatting and date-time services, builds the content-type
 * index, and finally hands the finished context to the cloud file service.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.EventTracker;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.Reveal.E2Adapter;
using System.Linq;

namespace Infragistics.Reveal.Engine
{
    public class SimpleDataLayerContext : IDataLayerContext
    {
        private Dictionary<string, IResourceProvider> _resourceProviders;
        private Dictionary<string, IDataProvider> _dataProviders;
        private IDictionary<string, IDataProvider> _contentTypeMapping;

        public SimpleDataLayerContext() { }

        /// <summary>
        /// Each call replaces the assigned services and rebuilds the content-type index. Trailing
        /// parameters default to null, and the matching properties stay null when those parameters
        /// are omitted.
        /// </summary>
        public void Wire(IEditorSupportService dataLayerService, Dictionary<string, IResourceProvider> resourceProviders, Dictionary<string, IDataProvider> dataProviders,
            ICachingService cachingService, ISettingsService settings, IInMemoryDataService inMemoryDataService, ISecurityLayerService securityService,
            IImpersonationService impersonationService, ICloudFileService cloudFileService = null,
            IHostNameResolver hostNameResolver = null, ITokenStateFactory tokenStateFactory = null, IUserSettingsService userSettingsService = null, IRestUrlResolver restUrlResolver = null, IOnPremService onPremService = null, IServiceLocatorFactory serviceManFactory = null)
        {
            DataLayerService = dataLayerService;
            _resourceProviders = resourceProviders;
            _dataProviders = dataProviders;
            Cache = cachingService;
            Settings = settings;
            InMemoryData = inMemoryDataService;
            SecurityLayer = securityService;
            Impersonation = impersonationService;
            CloudFileService = cloudFileService;
            TokenStateFactory = tokenStateFactory;
            UserSettingsService = userSettingsService;
            ServiceLocatorFactory = serviceManFactory;

            TaskExecutor = new TaskExecutionService();
            EventTracker = new SkipEventTrackerService();
            FileSystem = new FileSystemService(this);
            Dataset = new DatasetService(this);
            Formatting = new DefaultFormattingService();
            DateTime = new DateTimeService();
            HostNameResolver = hostNameResolver;
            RestUrlResolver = restUrlResolver;
            OnPremService = onPremService;

            // Must run after _dataProviders is assigned, since it enumerates it; a null dictionary
            // here would throw.
            InitSupportedContentTypes();
            // Comes last so the cloud service receives a context whose services are already in
            // place.
            if (cloudFileService != null)
                cloudFileService.SetContext(this);
        }

        public string ApplicationContextId { get; set; }

        private void InitSupportedContentTypes()
        {
            _contentTypeMapping = new Dictionary<string, IDataProvider>();

            foreach (var dataProvider in _dataProviders.Values)
            {
                // Only providers implementing IFileDataProvider contribute, and a null list of
                // content types is skipped.
                if (dataProvider is IFileDataProvider)
                {
                    var supportedContentTypes = ((IFileDataProvider)dataProvider).GetSupportedContentTypes();

                    if (supportedContentTypes != null)
                    {
                        foreach (var type in supportedContentTypes)
                        {
                            // Keys are lower-cased so that lookups ignore case. When two providers
                            // claim the same type, the one enumerated later replaces the earlier
                            // one.
                            _contentTypeMapping[type.ToLowerInvariant()] = dataProvider;
                        }
                    }
                }
            }
        }

        public ICachingService Cache { get; internal set; }

        public IFileSystemService FileSystem { get; internal set; }

        public ITaskExecutionService TaskExecutor { get; internal set; }

        public ISecurityLayerService SecurityLayer { get; internal set; }

        public IImpersonationService Impersonation { get; internal set; }

        public IDatasetService Dataset { get; internal set; }

        public IDateTimeService DateTime { get; internal set; }

        public ISettingsService Settings { get; internal set; }

        public IFormattingService Formatting { get; set; }

        public IEventTrackerService EventTracker { get; internal set; }

        public ICloudFileService CloudFileService { get; internal set; }

        public IHostNameResolver HostNameResolver { get; internal set; }

        public IInMemoryDataService InMemoryData { get; internal set; }

        /// <summary>
        /// Wire does not assign WidgetLocalization or IsRemoteAgent, so they stay null and false
        /// unless set elsewhere.
        /// </summary>
        public IWidgetLocalizationService WidgetLocalization { get; internal set; }

        public IRestUrlResolver RestUrlResolver { get; internal set; }

        /// <summary>
        /// Get-only auto properties with no initializer, set nowhere in the constructor, so both
        /// are always null.
        /// </summary>
        public object PlatformContext { get; }

        public string PlatformInformation { get; }

        public ITokenStateFactory TokenStateFactory { get; internal set; }

        public IOnPremService OnPremService { get; internal set; }

        public bool IsRemoteAgent { get; internal set; }

        public IUserSettingsService UserSettingsService { get; internal set; }

        public bool IsSDK { get; protected set; }

        public IServiceLocatorFactory ServiceLocatorFactory { get; internal set; }
        public IEditorSupportService DataLayerService { get; internal set; }

        public IDataProvider GetDataProvider(string providerId)
        {
            IDataProvider result;

            // A missing id leaves result null, so an unknown provider yields null rather than an
            // exception; a null id makes the dictionary throw.
            _dataProviders.TryGetValue(providerId, out result);

            return result;
        }

        public IDataProvider GetDataProviderForContentType(string contentType)
        {
            IDataProvider result = null;
            // For example, "Text/CSV" becomes "text/csv" and matches a provider that listed
            // "TEXT/CSV". A null contentType throws here.
            _contentTypeMapping.TryGetValue(contentType.ToLowerInvariant(), out result);

            return result;
        }

        public List<ProviderMetadata> GetDataProvidersMetadata()
        {
            // Providers with no metadata provider, or whose metadata provider returns null, are
            // dropped rather than adding null entries.
            return _dataProviders.Values.Select(p => p.GetMetadataProvider()?.GetProviderMetadata(this)).Where(pm => pm != null).ToList();
        }

        public IProviderBase GetProvider(string providerId)
        {
            // Data providers are searched first, so when an id exists in both maps the data
            // provider wins. Null means neither map has the id.
            return (IProviderBase)GetDataProvider(providerId) ?? (IProviderBase)GetResourceProvider(providerId);
        }

        public IResourceProvider GetResourceProvider(string providerId)
        {
            IResourceProvider result;

            _resourceProviders.TryGetValue(providerId, out result);

            return result;
        }

        public List<ProviderMetadata> GetResourceProvidersMetadata()
        {
            return _resourceProviders.Values.Select(p => p.GetMetadataProvider()?.GetProviderMetadata(this)).Where(pm => pm != null).ToList();
        }
    }
}
