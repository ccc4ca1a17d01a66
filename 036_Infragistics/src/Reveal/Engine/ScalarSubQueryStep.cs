/*
 * Resolves scalar subqueries in a query before the rest of the step chain runs. Run finds a scalar
 * subquery node, runs its inner query into a one-column in-memory loader, replaces the node with a
 * constant holding the returned value, and then calls itself again on the new query. Only when the
 * walk finds no scalar subquery is the query forwarded to the next step.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Engine {
    using Api = Infragistics.ReportPlus.DataLayer.Api;
    using DashboardModel = Infragistics.ReportPlus.DashboardModel;
    using DataLayer = Infragistics.ReportPlus.DataLayer;

    internal class ScalarSubQueryStep : IQueryExecutionStep {
        public void Run(StepsChainRunner chain, Core.IServiceLocator serviceLocator, Core.IQueryLoader queryLoader, Core.Query.BaseTableNode query,
            DashboardModel.BaseDataSource dataSource, DashboardModel.BaseDataSourceItem dataSourceItem,
            DataLayer.IDataLoader dataLoader, DataLayer.DataLayerSuccessBlock handler, DataLayer.DataLayerErrorBlock errorHandler) {
            Core.Query.ScalarSubQueryNode scalarSubQueryNode = null;
            List<object> subQueryNodeParents = null;
            // The callback records the matched node and its parent path. QueryByReplacing needs
            // that path after the asynchronous fetch returns.
            Core.Query.DFSVisitor.Visit(query, (parentPath, node) => {
                if (node is Core.Query.ScalarSubQueryNode scalarSubQuery) {
                    scalarSubQueryNode = scalarSubQuery;
                    subQueryNodeParents = Api.DataLayerUtility.CreateNativeList(parentPath);
                    return false;
                }
                return true;
            });
            if (scalarSubQueryNode != null) {
                GetValue(serviceLocator, queryLoader, scalarSubQueryNode.QueryTableExpression, dataSource, dataSourceItem, (o) => {
                    Core.Query.ConstantNode scalarValueNode = new Core.Query.ConstantNode(o);
                    Core.Query.BaseTableNode query2 = scalarSubQueryNode.QueryByReplacing(scalarValueNode, subQueryNodeParents);
                    // This calls this.Run rather than chain.Run, so the runner's step index does
                    // not advance. The step repeats until a walk finds no scalar subquery. If the
                    // subquery fails, errorHandler receives the error and the chain does not
                    // continue.
                    this.Run(chain, serviceLocator, queryLoader, query2, dataSource, dataSourceItem, dataLoader, handler, errorHandler);
                }, errorHandler);
            } else {
                chain.Run(serviceLocator, queryLoader, query, dataSource, dataSourceItem, dataLoader, handler, errorHandler);
            }
        }

        static void GetValue(Core.IServiceLocator serviceLocator, Core.IQueryLoader queryLoader, Core.Query.BaseTableNode query,
                DashboardModel.BaseDataSource dataSource, DashboardModel.BaseDataSourceItem dataSourceItem,
                DataLayer.DataLayerObjectSuccessBlock handler, DataLayer.DataLayerErrorBlock errorHandler) {
            // The loader is prepared with a single Number column named Scalar. GetScalar reads the
            // value once the inner query succeeds.
            DataLayer.Engine.InMemoryDataLoader loader = new DataLayer.Engine.InMemoryDataLoader(10000);
            List<DataLayer.TableSchemaColumn> filterColumns = new List<DataLayer.TableSchemaColumn> {
                 new DataLayer.TableSchemaColumn("Scalar", null, DashboardModel.DashboardDataType.Number),
            };
            loader.Prepare(filterColumns, null, null);
            queryLoader.RunDataQuery(serviceLocator, dataSource, dataSourceItem, query, loader, () => {
                object result = loader.GetScalar();
                handler(result);
            }, errorHandler);
        }
    }
}
