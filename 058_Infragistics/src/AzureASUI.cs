/*
 * Supplies the two screens for this provider: a data source setup screen built as
 * RPAzureASDataSourceViewController, and a metadata browser that reuses
 * RPSSASMetadataBrowserViewController. The context id given at construction is passed unchanged to
 * both, so each screen runs in the same context as the object that created it.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class AzureASUI : IProviderUI
    {
        private string _contextId;

        public AzureASUI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId
        {
            get { return _contextId; }
        }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPAzureASDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            return new RPSSASMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
}
