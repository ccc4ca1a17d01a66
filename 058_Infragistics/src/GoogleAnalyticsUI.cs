using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{

    /// <summary>
    /// Google analytics extension implementation of IProviderUI
    /// </summary>
    public class GoogleAnalyticsUI : IProviderUI
    {

        /// <summary>
        /// Context id
        /// </summary>
        private string _contextId;

        /// <summary>
        /// Create an instance of the google analytics views for the provided context id
        /// </summary>
        /// <param name="contextId"></param>
        public GoogleAnalyticsUI(string contextId)
        {
            // This context id is handed to every view controller the UI creates.
            _contextId = contextId;
        }

        /// <summary>
        /// Context Id
        /// </summary>
        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        /// <summary>
        /// DataSource view controller
        /// </summary>
        /// <param name="datasource"></param>
        /// <param name="isEditing"></param>
        /// <param name="onCompleted"></param>
        /// <returns></returns>
        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            // Starts at the account level with no parent item.
            return new RPGoogleAnalyticsDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }

        /// <summary>
        /// Metadata browser view
        /// </summary>
        /// <param name="dataClientFactory"></param>
        /// <param name="datasource"></param>
        /// <param name="metadataItem"></param>
        /// <param name="isEditing"></param>
        /// <param name="dataSourceItemSelected"></param>
        /// <param name="closeAndRefreshBlock"></param>
        /// <param name="changeDatasourceClicked"></param>
        /// <param name="metadataBrowserBlock"></param>
        /// <returns></returns>
        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            // Returns null because this provider offers no metadata browser screen here.
            return null;
        }
    }

}
