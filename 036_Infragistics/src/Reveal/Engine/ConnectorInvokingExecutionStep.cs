using Infragistics.Reveal.Core.Query;

namespace Infragistics.Reveal.Engine {
    using DashboardModel = Infragistics.ReportPlus.DashboardModel;
    using DataLayer = Infragistics.ReportPlus.DataLayer;

    /// <summary>
    /// this is a terminal execution step: it takes the nodes translations provided by earlier steps in the chain and passes the
    /// translated data to be loaded into the dataloader (which uses the connector to invoke the query)
    /// </summary>
    internal class ConnectorInvokingExecutionStep : IQueryExecutionStep {
        public void Run(StepsChainRunner chain, Core.IServiceLocator serviceLocator, Core.IQueryLoader queryLoader,
            BaseTableNode query, DashboardModel.BaseDataSource dataSource,
            DashboardModel.BaseDataSourceItem dataSourceItem, DataLayer.IDataLoader dataLoader,
            DataLayer.DataLayerSuccessBlock handler, DataLayer.DataLayerErrorBlock errorHandler) {
            // This is the last step and never calls the chain again. The final loader receives the
            // query result directly.
            queryLoader.RunDataQuery(serviceLocator, dataSource, dataSourceItem, query, dataLoader, handler, (error) => {
                // On failure the loader is first marked as finished without success so it can end
                // its load, and only then is the caller's error handler called.
                dataLoader.Finished(false, (fError) => { });
                errorHandler(error);
            });
        }
    }
}
