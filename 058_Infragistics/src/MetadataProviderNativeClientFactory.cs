/*
 * Resolves the metadata client for a data source or provider key. With server-side data sources
 * enabled, it asks a factory service from the UI service locator. Otherwise it finds or registers
 * one MetadataProviderNativeClientManager per context under a fixed key, then asks that manager
 * for a client by provider key and engine choice.
 */
using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    /** Helps with creating the appropriate instance of `MetadataProviderNativeClient`. */
    public class MetadataProviderNativeClientFactory
    {

        /* Returns an instance of `MetadataProviderNativeClient` that can be used to retrieve metadata from the _Data Source_. */
        public static IMetadataProviderNativeClient MetadataProviderNativeClient(string contextId, BaseDataSource ds)
        {
            // A null data source gives a null provider key; the engine choice still comes from the
            // helper.
            var pKey = ds?.Provider;
            var useRemote = RPDatasourceHelper.DataSourceShouldUseServerEngine(ds);
            return MetadataProviderNativeClient(contextId, pKey, useRemote);
        }

        public static IMetadataProviderNativeClient MetadataProviderNativeClient(string contextId, string providerKey, bool useServerEngine)
        {
            // In this branch only the provider key is used, and useServerEngine is ignored.
            if (SdkUtility.ServerSideDataSourcesEnabled)
            {
                return ((IMetadataProviderNativeClientFactory) UIServiceLocator.Instance.GetService(typeof(IMetadataProviderNativeClientFactory)))
                    .CreateForProvider(providerKey);
            }
            
            var key = MetadataProviderNativeClientManagerKey;
            {
                // The first call for a context creates and registers the manager; later calls get
                // the same one, so its client cache lasts for the context.
                var view = (MetadataProviderNativeClientManager)CPContextManager.CheckForManager(contextId, key);
                if (view == null)
                {
                    view = (MetadataProviderNativeClientManager)CPContextManager.RegisterManagerForContext(contextId, key, new MetadataProviderNativeClientManager(contextId));
                }

                return view.MetadataProviderNativeClient(providerKey, useServerEngine);
            }
        }

        static readonly string MetadataProviderNativeClientManagerKey = "MetadataProviderNativeClient";
    }
}
