/*
 * Creates one MetadataProviderNativeClientAdapter per provider key, all sharing the browser
 * support client given at construction.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class MetadataProviderNativeClientAdapterFactory : IMetadataProviderNativeClientFactory
    {
        private readonly IDataSourceBrowserSupportClient dataSourceBrowserSupportClient;
        public MetadataProviderNativeClientAdapterFactory(IDataSourceBrowserSupportClient dataSourceBrowserSupportClient)
        {
            this.dataSourceBrowserSupportClient = dataSourceBrowserSupportClient;
        }

        /// <summary>
        /// Builds a new adapter on every call, keyed to providerKey.
        /// </summary>
        public IMetadataProviderNativeClient CreateForProvider(string providerKey)
        {
            return new MetadataProviderNativeClientAdapter(providerKey, dataSourceBrowserSupportClient);
        }
    }
}
