using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{

	/// <summary>
	/// HubSpot implementation of IProviderUI
	/// </summary>
	public class HubSpotUI : IProviderUI
	{
        /// <summary>
        /// Context id
        /// </summary>
        private string _contextId;

        /// <summary>
        /// Create an instance of the HubSpot views 
        /// </summary>
        /// <param name="contextId"></param>
        public HubSpotUI(string contextId)
        {
            // This context id is handed to the browser view controller.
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
        /// No config views
        /// </summary>
        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
             // Returns null because this provider has no setup screen.
             return null;
        }


        /// <summary>
        /// Metadata browser view
        /// </summary>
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
            // controller.
            return new RPHubspotMetadataBrowserViewController(dataClientFactory,
                ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
	}

}
