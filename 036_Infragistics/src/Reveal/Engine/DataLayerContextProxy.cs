/*
 * Forwards every IDataLayerContext member to the context held in Wrapped. A subclass can override
 * a chosen service or lookup while all the rest pass through unchanged. Nothing is cached: each
 * read goes to Wrapped at that moment, so replacing Wrapped switches every member at once.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.EventTracker;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.Reveal.E2Adapter;
using System.Collections.Generic;

namespace Infragistics.Reveal.Engine
{
    public class DataLayerContextProxy : IDataLayerContext
    {
        /// <summary>
        /// Must be set before any member is used; while Wrapped is null, each getter and method
        /// throws NullReferenceException. The public setter lets it be swapped at any time.
        /// </summary>
        public IDataLayerContext Wrapped { get; set; }

        /// <summary>
        /// Virtual so that a derived proxy can return its own service here instead of the wrapped
        /// one.
        /// </summary>
        public virtual ICachingService Cache { get { return Wrapped.Cache; } }

        public virtual IFileSystemService FileSystem { get { return Wrapped.FileSystem; } }

        public virtual ITaskExecutionService TaskExecutor { get { return Wrapped.TaskExecutor; } }

        public virtual ISecurityLayerService SecurityLayer { get { return Wrapped.SecurityLayer; } }

        public virtual IImpersonationService Impersonation { get { return Wrapped.Impersonation; } }

        public virtual IDatasetService Dataset { get { return Wrapped.Dataset; } }

        public virtual IDateTimeService DateTime { get { return Wrapped.DateTime; } }

        public virtual ISettingsService Settings { get { return Wrapped.Settings; } }

        public virtual IFormattingService Formatting { get { return Wrapped.Formatting; } }

        public virtual IWidgetLocalizationService WidgetLocalization { get { return Wrapped.WidgetLocalization; } }

        public virtual IEventTrackerService EventTracker { get { return Wrapped.EventTracker; } }

        public virtual ICloudFileService CloudFileService { get { return Wrapped.CloudFileService; } }

        public virtual IHostNameResolver HostNameResolver { get { return Wrapped.HostNameResolver; } }

        public virtual IInMemoryDataService InMemoryData { get { return Wrapped.InMemoryData; } }

        public virtual object PlatformContext { get { return Wrapped.PlatformContext; } }

        public virtual string PlatformInformation { get { return Wrapped.PlatformInformation; } }

        public virtual IUserSettingsService UserSettingsService { get { return Wrapped.UserSettingsService; } }

        public virtual ITokenStateFactory TokenStateFactory { get { return Wrapped.TokenStateFactory; } }

        public virtual IOnPremService OnPremService { get { return Wrapped.OnPremService; } }

        public virtual bool IsRemoteAgent { get { return Wrapped.IsRemoteAgent; } }

        public virtual IRestUrlResolver RestUrlResolver { get { return Wrapped.RestUrlResolver; } }

        /// <summary>
        /// IsSDK, ServiceLocatorFactory and DataLayerService are not virtual. A subclass cannot
        /// override them, so they always report the wrapped context's values.
        /// </summary>
        public bool IsSDK
        {
            get
            {
                return Wrapped.IsSDK;
            }
        }

        public IServiceLocatorFactory ServiceLocatorFactory
        {
            get { return Wrapped.ServiceLocatorFactory; }
        }

        public IEditorSupportService DataLayerService
        {
            get
            {
                return Wrapped.DataLayerService;
            }
        }

        /// <summary>
        /// Lookups pass their argument through unchanged; what a missing or null providerId yields
        /// is decided by the wrapped context.
        /// </summary>
        public virtual IDataProvider GetDataProvider(string providerId)
        {
            return Wrapped.GetDataProvider(providerId);
        }

        public virtual IDataProvider GetDataProviderForContentType(string contentType)
        {
            return Wrapped.GetDataProviderForContentType(contentType);
        }

        /// <summary>
        /// The result is passed on exactly as returned, with nothing added or filtered.
        /// </summary>
        public virtual List<ProviderMetadata> GetDataProvidersMetadata()
        {
            return Wrapped.GetDataProvidersMetadata();
        }

        public virtual IProviderBase GetProvider(string providerId)
        {
            return Wrapped.GetProvider(providerId);
        }

        public virtual IResourceProvider GetResourceProvider(string providerId)
        {
            return Wrapped.GetResourceProvider(providerId);
        }

        public virtual List<ProviderMetadata> GetResourceProvidersMetadata()
        {
            return Wrapped.GetResourceProvidersMetadata();
        }
    }
}
