/*
 * Builds a metadata browser view controller from a context id and a data client factory. It starts
 * either from a data source with one of its MetadataItems and an editing flag, or from a data
 * source item with a DataSourceSelectorMode. Either way, the chosen item is reported through
 * dataSourceItemSelected.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public interface IMetadataBrowserViewFactory
    {
        ViewControllerBase CreateMetadataBrowserView(string contextId, IDataClientFactory dataClientFactory, 
            BaseDataSource datasource,
            MetadataItem metadataItem, 
            bool isEditing, 
            ObjectBlock dataSourceItemSelected);

        ViewControllerBase CreateMetadataBrowserView(string contextId, IDataClientFactory dataClientFactory,
            BaseDataSource dataSource, BaseDataSourceItem dataSourceItem,
            ObjectBlock dataSourceItemSelected,
            DataSourceSelectorMode mode);
    }
}
