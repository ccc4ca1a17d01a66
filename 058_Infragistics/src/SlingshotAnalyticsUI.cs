/*
 * Provider UI for Slingshot analytics that has no data source editor, so DataSourceViewController
 * returns null. Metadata browsing uses the configurable browser with a fixed title and help key.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class SlingshotAnalyticsUI : IProviderUI
    {
        private string _contextId;
        public SlingshotAnalyticsUI(string contextId)
        {
            _contextId = contextId;         
        }
       
        public string ContextId
        {
            get{ return _contextId; }
        }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return null;
        }
        
        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            // The browser is given metadataItem.DataSource instead of the datasource argument, and
            // no change-data-source callback.
            return new RPConfigurableMetadataBrowserViewController(dataClientFactory, ContextId, metadataItem.DataSource, metadataItem, isEditing, dataSourceItemSelected, null, "Select cube", "slingshot-analytics-help");
        }
    }
}
