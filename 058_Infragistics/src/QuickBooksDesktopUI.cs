/*
 * Supplies the plugin UI for a QuickBooks Desktop provider. It stores the context id given at
 * construction and passes it to each view controller it creates: one for editing the data source
 * and one for browsing its metadata.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.NativeUI.PluginSDK;

namespace Infragistics
{
    public class QuickBooksDesktopUI : IProviderUI
    {
        private string _contextId;

        public QuickBooksDesktopUI(string contextId)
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
            // A new data source screen is built on each call, and it gets the same context id as
            // the metadata browser.
            return new QuickBooksDesktopDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        //Required
        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource,
            MetadataItem metadataItem, bool isEditing,
            ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            // The browser gets the item-selected and change-data-source callbacks along with the
            // factory, data source and starting item.
            return new RPQuickBooksMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
}
