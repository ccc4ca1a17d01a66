/*
 * Provider UI for OData that implements IProviderUI directly rather than using the database UI
 * base. It keeps the context id given at construction and passes it to the OData data-source
 * screen and to the OData metadata browser, along with the caller's data source, editing flag and
 * callbacks.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class ODataUI : IProviderUI
    {
        private string _contextId;
        public ODataUI(string contextId) {
            this._contextId = contextId;
        }

        public string ContextId {
            get {
                return this._contextId;
            }
        }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted) {
            return new RPODataDataSourceViewController (this.ContextId, datasource, isEditing, onCompleted);
        }

        /// <summary>
        /// The selection and change-source blocks reach the browser; the close-and-refresh and
        /// metadata-browser blocks are not handed on.
        /// </summary>
        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock) {
            return new RPODataMetadataBrowserViewController (dataClientFactory, this.ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }
}
