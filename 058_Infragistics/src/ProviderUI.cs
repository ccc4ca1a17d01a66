/*
 * Declares UI interfaces for a data provider. IProviderUI builds a data source view controller and
 * a metadata browser view. IProviderCatalogUI builds catalog-based versions of these, and also
 * exposes a catalog group name and a data agent flag. Results and navigation come back through the
 * passed callbacks, such as the close-and-refresh and change-datasource blocks.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public interface IProviderCatalogUI
    {
        RVPopupContentView CatalogMetadataBrowserView(ICatalogDatasourceCellData catalogData, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock);
        /// <summary>
        /// This returns an untyped object, unlike the typed views the other members return.
        /// </summary>
        object CatalogDataSourceView(ICatalogDatasourceCellData catalogData, string teamId, string repoId, bool isEditing, ObjectBlock onCompleted);
        string CatalogGroup { get; }
        bool SupportsDataAgent { get; }
    }

    public interface IProviderUI
    {
        ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted);
        RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock);
    }
}
