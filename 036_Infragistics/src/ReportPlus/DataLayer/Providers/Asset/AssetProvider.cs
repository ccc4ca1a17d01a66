/*
 * Serves asset files to the data layer. LoadResource takes the resource item stored inside a
 * request's DataSourceItem, resolves that item's own data source, and passes a rebuilt request to
 * a ResourceManager owned by this provider. Metadata comes from a fresh AssetMetadataProvider, and
 * connection checks succeed at once. Cache clearing does nothing, and data-source verification is
 * treated as an error. Failures go through the error callback, and an empty TaskHandle is returned
 * in their place.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using static Infragistics.ReportPlus.DataLayer.Api.ProviderKeys;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;
using static Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants;
using Infragistics.ReportPlus.Loc;

namespace Infragistics.ReportPlus.DataLayer.Providers.Asset
{
    public class AssetProvider : IResourceProvider
    {
        #region Constructors

        public AssetProvider()
        {
            // Each provider instance gets its own ResourceManager, which every LoadResource call
            // on that instance uses.
            _resourceManager = new ResourceManager();
        }

        #endregion

        #region Get Methods

        public virtual IMetadataProvider GetMetadataProvider()
        {
            // A new metadata provider is created on each call.
            return new AssetMetadataProvider();
        }

        #endregion

        #region Internals

        private ResourceManager _resourceManager;
        private static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("AssetProvider");

        #endregion

        #region IResourceProvider Implementation

        /// <summary>
        /// Provider Key (the same as the data source key)
        /// </summary>
        /// <value>The provider key.</value>
        public virtual String ProviderKey
        {
            get
            {
                return AssetProviderKey;
            }
        }

        /// <summary>
        /// Loads the resource.
        /// 
        /// This function should delegate to a ResourceManager
        /// </summary>
        /// <returns>The resource.</returns>
        /// <param name="context">Context.</param>
        /// <param name="request">Request.</param>
        public TaskHandle LoadResource(IDataLayerContext context, ProviderResourceRequest request, DataLayerResourceSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            NativeDataLayerUtility.Assert(request != null, "Null request");
            NativeDataLayerUtility.Assert(request.DataSourceItem != null, "No data source item specified");
            // The file to load is the ResourceItem that AssetMetadataProvider.GetFromResource
            // stored on the data source item, not the data source item itself.
            BaseDataSourceItem item = request.DataSourceItem.ResourceItem;
            if (item != null)
            {
                // The resource item's own data source is looked up through the request context. If
                // it is missing, the error names its id and no load is started.
                BaseDataSource ds = DashboardModelUtils.GetDataSource(item, request.RequestContext);
                if (ds == null)
                {
                    errorHandler(new ReportPlusError("DataSource not found: " + item.DataSourceId));
                    return new TaskHandle();
                }
                // The rebuilt request keeps the caller's context, widget id and cache settings,
                // but swaps in the resolved data source and the resource item.
                ProviderResourceRequest newReq = new ProviderResourceRequest(request.RequestContext, request.WidgetId, ds, item, request.CacheSettings);
                return _resourceManager.LoadResource(context, newReq, handler, errorHandler);
            }
            // Reached when the data source item carries no ResourceItem; nothing is loaded.
            errorHandler(new ReportPlusError("Asset provider requires a resource item"));
            return new TaskHandle();
        }

        public TaskHandle VerifyConnection(IDataLayerContext context, ProviderVerifyConnectionRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // this provider doesnt require authentication, always return ok
            handler();
            return new TaskHandle();
        }

        /// <summary>
        /// Both cache-clearing calls do nothing in this class.
        /// </summary>
        public virtual void ClearCache()
        {
        }

        public virtual void ClearDataSourceCache(BaseDataSource ds)
        {
        }

        public virtual TaskHandle VerifyDataSource(IDataLayerContext context, ProviderVerifyDataSourceRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // There is no datasource returned from metadata
            errorHandler(new ReportPlusError("Internal error: unexpected call to verify datasource"));
            // Metadata from this provider yields no data source needing verification, so any call
            // here is reported as an internal error.
            return new TaskHandle();
        }
        public void GetCacheKeyForDataSourceAuthentication(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, BaseDataSourceItem dsItem, DataLayerStringSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Null is handed back, so no authentication-specific cache key is produced for assets.
            handler(null);
        }
        #endregion

    }
}
