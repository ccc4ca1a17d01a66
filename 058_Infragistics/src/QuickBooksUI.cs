/*
 * Supplies the plugin UI for the QuickBooks provider. It keeps the context id from construction
 * and passes it to the shared QuickBooks metadata browser, and it offers no data source screen of
 * its own.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.NativeUI.PluginSDK;

namespace Infragistics
{
    public class QuickBooksUI: IProviderUI
    {
        private string _contextId;

        public QuickBooksUI(string contextId)
        {
            _contextId = contextId;
        }

       
        //Required
        public string ContextId {

                get { return _contextId; }
        }

        //Required
        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing,
            ObjectBlock onCompleted)
        {
            // Always returns null, so this provider supplies no data-source configuration
            // controller, whatever arguments are passed.
            return null;
        }

        //Required
        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource,
            MetadataItem metadataItem, bool isEditing,
            ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            return new RPQuickBooksMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
}
