/*
 * Provider UI for S3 that offers only one screen: DataSourceViewController builds an
 * RPS3DataSourceViewController with the context id given at construction. The metadata browser,
 * catalog browser, catalog data source view and catalog group all return null, so callers get no
 * view or group from them and must handle null.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class S3UI : IProviderUI
    {
        /// <summary>
        /// Context id set at construction and read only through ContextId.
        /// </summary>
        private string _contextId;

        public S3UI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId
        {
            get { return _contextId; }
        }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPS3DataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            return null;
        }

        public RVPopupContentView CatalogMetadataBrowserView(ICatalogDatasourceCellData catalogData, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            return null;
        }

        public object CatalogDataSourceView(ICatalogDatasourceCellData catalogData, string teamId, string repoId, bool isEditing, ObjectBlock onCompleted)
        {
            return null;
        }

        public string CatalogGroup
        {
            get { return null; }
        }
    }
}
