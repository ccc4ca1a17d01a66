/*
 * Implements IDataSourceBrowserSupportClient by forwarding to IRevealBackend and returning its
 * tasks unchanged. GetRoot, GetChildren and GetParameters pass null as the last backend argument;
 * GetProviderMetadata takes only the provider key. MetadataProviderNativeClientAdapter turns these
 * tasks into callbacks.
 */
using System.Collections.Generic;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal;

namespace Infragistics
{
    public class LocalDataSourceBrowserSupportClient : IDataSourceBrowserSupportClient
    {
        private readonly IRevealBackend revealBackend;

        public LocalDataSourceBrowserSupportClient(IRevealBackend revealBackend)
        {
            this.revealBackend = revealBackend;
        }

        public Task<ProviderMetadata> GetProviderMetadata(string providerKey)
        {
            return revealBackend.GetProviderMetadata(providerKey);
        }

        public Task<MetadataItem> GetRoot(string dataSourceId)
        {
            return revealBackend.GetRoot(dataSourceId, null);
        }

        /// <summary>
        /// forceRefresh is passed through unchanged; the adapter's shorter overload sends false.
        /// </summary>
        public Task<List<MetadataItem>> GetChildren(string dataSourceId, MetadataItem parent, bool forceRefresh)
        {
            return revealBackend.GetChildren(dataSourceId, parent, forceRefresh, null);
        }

        public Task<List<PropertyDescriptor>> GetParameters(string dataSourceId, BaseDataSourceItem metadataItem)
        {
            return revealBackend.GetMetadataParameters(dataSourceId, metadataItem, null);
        }
    }
}
