/*
 * Connects the SSRS provider to the app: it builds the SSRS data source form and the SSRS report
 * browser, both under this instance's context id.
 */
using Infragistics;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class SSRSUI : IProviderUI
    {
        private string _contextId;

        public SSRSUI(string contextId)
        {
            _contextId = contextId;
        }
        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }
        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            // Data source form for adding or editing an SSRS connection.
            return new RPSSRSDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }
		public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
			// The browser receives the editing flag, the item-selected callback and the
			// change-data-source callback; closeAndRefreshBlock and metadataBrowserBlock are not
			// passed to it.
			return new RPSSRSMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
}
