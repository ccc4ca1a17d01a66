/*
 * Provider UI for MongoDB built on the shared database UI base. It reports the MongoDB provider
 * key, returns null from DataSourceViewController, and opens metadata with the SQL metadata
 * browser controller.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class MongoDBUI : RVDatabaseUI
    {
        public MongoDBUI(string contextId) : base(contextId) {
        }

        public override ViewControllerBase DataSourceViewController (BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return null;
        }

        public override RPViewControllerBase MetadataBrowserView (IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            // Only the factory, context, data source, item, editing flag, and the selection and
            // change-source blocks are forwarded; the close-and-refresh and metadata-browser
            // blocks are not passed on.
            return new RPSqlMetadataBrowserViewController (dataClientFactory, this.ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }

        protected override string ProviderKey {
            get {
                return ProviderKeys.MongoDBProviderKey;
            }
        }
    }
}
