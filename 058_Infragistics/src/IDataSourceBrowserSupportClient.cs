/*
 * Browses a data source's metadata through Tasks. It gets provider metadata by provider key, the
 * root item by data source id, the children of a given item with an optional forced refresh, and
 * the parameters of a data source item.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public interface IDataSourceBrowserSupportClient
    {
        System.Threading.Tasks.Task<ProviderMetadata> GetProviderMetadata(string providerKey);
        System.Threading.Tasks.Task<MetadataItem> GetRoot(string dataSourceId);
        System.Threading.Tasks.Task<List<MetadataItem>> GetChildren(string dataSourceId, MetadataItem parent, bool forceRefresh);
        System.Threading.Tasks.Task<List<PropertyDescriptor>> GetParameters(string dataSourceId, BaseDataSourceItem dataSourceItem);
    }
}
