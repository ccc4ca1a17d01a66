/*
 * Acts as the provider UI entry point for Salesforce Marketing Cloud. It creates the data source
 * setup screen and the metadata browser screen, passing each one the context id given at
 * construction together with the caller's data source, editing flag and callbacks.
 */
namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;

    public class SalesForceMarketingCloudUI : IProviderUI
    {
        private string _contextId;

        public SalesForceMarketingCloudUI(string contextId)
        {
            _contextId = contextId;
        }
        
        public string ContextId { get { return _contextId; } }

        #region IProviderUI Members
        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            // The setup screen leads on to account verification, and onCompleted is called only at
            // the end of that step.
            return new RPSMCDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
        }


        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem,        
    bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            return new RVSMCMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }       
        #endregion
    }
}
