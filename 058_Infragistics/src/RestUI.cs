/*
 * Supplies the plugin UI for a REST provider. It keeps the context id from construction and passes
 * it into the data source controller and the metadata browser it builds.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.NativeUI.PluginSDK;

namespace Infragistics
{
    public class RestUI:IProviderUI
    {
        private string _contextId;

        public RestUI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId {

            get { return _contextId; }
        }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing,
            ObjectBlock onCompleted)
        {
            return new RPRESTDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource,
            MetadataItem metadataItem, bool isEditing,
            ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
           // Unlike the QuickBooks providers in this document, the REST browser also receives
           // metadataBrowserBlock, besides the selection and change-data-source callbacks.
           return new RPRESTMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked, metadataBrowserBlock);
        }
    }
}
