/*
 * Connects the web resource provider to the app. It creates the web resource data source form
 * under this instance's context id and supplies no metadata browser.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class WebResourceUI :  IProviderUI
    {
        private string _contextId;

        public WebResourceUI(string contextId)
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
            // Data source form for adding or editing a web resource.
            return new RPWebResourceDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

		public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
		{
			// Returns no browser controller for this provider.
			return null;
		}
    }
}
