/*
 * Provider UI for SharePoint that passes its context id into the controllers it creates. Data
 * source editing uses RPSharePointDataSourceViewController, and metadata browsing uses the
 * SharePoint list browser that picks a view and page size.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class SharepointUI : IProviderUI
    {
        private string _contextId;

        public SharepointUI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId
        {
            get { return _contextId; }
        }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return new RPSharePointDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }


        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            // closeAndRefreshBlock and metadataBrowserBlock are not passed on; only the
            // item-selected and change-data-source callbacks reach the browser.
            return new RPSharePointListMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
}
