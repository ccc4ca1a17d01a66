using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{

    /// <summary>
    /// Google Search connection UI extension methods
    /// </summary>
    public class GoogleSearchUI : IProviderUI
    {

        /// <summary>
        /// Context id
        /// </summary>
        private string _contextId;


        /// <summary>
        /// Create an instance of the google search views for the provided context id
        /// </summary>
        /// <param name="contextId"></param>
        public GoogleSearchUI(string contextId)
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

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            // Returns null because there is no setup screen for this provider; it goes straight to
            // the browser.
            return null;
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
            // The close-and-refresh block and the metadata browser block are not passed on to the
            // browser.
            return new RPGoogleSearchMetadataBrowserViewController( dataClientFactory,
            ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }

}
