/*
 * Resolves IN-list conditions whose values come from a table subquery, before the rest of the step
 * chain runs. Run finds a ValueInListNode that has a TableSubQuery and runs the subquery into a
 * one-column in-memory loader. It then swaps the node for a list of the fetched values and calls
 * itself again on the new query. When the walk finds no such node, the query goes on to the next
 * step.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.Reveal.Core.Query;
using System.Collections.Generic;

namespace Infragistics.Reveal.Engine {
    using Api = Infragistics.ReportPlus.DataLayer.Api;
    using DashboardModel = Infragistics.ReportPlus.DashboardModel;
    using DataLayer = Infragistics.ReportPlus.DataLayer;

    internal class TableSubQueryStep : IQueryExecutionStep {
        public void Run(StepsChainRunner chain, Core.IServiceLocator serviceLocator, Core.IQueryLoader queryLoader, Core.Query.BaseTableNode query,
            DashboardModel.BaseDataSource dataSource, DashboardModel.BaseDataSourceItem dataSourceItem,
            DataLayer.IDataLoader dataLoader, DataLayer.DataLayerSuccessBlock handler, DataLayer.DataLayerErrorBlock errorHandler) {
            Core.Query.ValueInListNode foundNode = null;
            List<object> foundNodeParents = null;
            Core.Query.DFSVisitor.Visit(query, (parentPath, node) => {
                // Only IN-lists backed by a subquery match. Nodes with a null TableSubQuery are
                // passed over.
                if (node is Core.Query.ValueInListNode valueInList && valueInList.TableSubQuery != null) {
                    foundNode = valueInList;
                    foundNodeParents = Api.DataLayerUtility.CreateNativeList(parentPath);
                    return false;
                }
                return true;
            });
            if (foundNode != null) {
                this.GetValues(serviceLocator, queryLoader, foundNode.TableSubQuery.QueryTableExpression, dataSource, dataSourceItem, (o) => {
                    List<object> list = (List<object>)o;
                    Core.Query.QueryNode newNode;
                    // A non-empty result becomes an IN-list over the fetched values, keeping the
                    // same operand. An empty result becomes the condition 1 = 0, which is false
                    // for every row, so an IN over an empty subquery selects nothing.
                    if (list.Count > 0) {
                        newNode = new Core.Query.ValueInListNode(foundNode.Operand, list);
                    } else {
                        newNode = new Core.Query.ComparisonNode(Core.Query.ComparisonOperator.Equals, new Core.Query.ConstantNode(1), new Core.Query.ConstantNode(0));
                    }
                    BaseTableNode query2 = foundNode.QueryByReplacing(newNode, foundNodeParents);
                    // Calling this.Run keeps the runner index unchanged, so the next
                    // subquery-backed list is resolved before the chain moves on. A subquery error
                    // goes to errorHandler and stops the chain.
                    this.Run(chain, serviceLocator, queryLoader, query2, dataSource, dataSourceItem, dataLoader, handler, errorHandler);
                }, errorHandler);
            } else {
                chain.Run(serviceLocator, queryLoader, query, dataSource, dataSourceItem, dataLoader, handler, errorHandler);
            }

        }

        void GetValues(Core.IServiceLocator serviceLocator, Core.IQueryLoader queryLoader, Core.Query.BaseTableNode query,
            DashboardModel.BaseDataSource dataSource, DashboardModel.BaseDataSourceItem dataSourceItem,
            DataLayer.DataLayerObjectSuccessBlock handler, DataLayer.DataLayerErrorBlock errorHandler) {
            InMemoryDataLoader loader = new DataLayer.Engine.InMemoryDataLoader(10000);
            List<TableSchemaColumn> filterColumns = new List<TableSchemaColumn> {
                 new TableSchemaColumn("Single", null, DashboardModel.DashboardDataType.Number),
            };
            loader.Prepare(filterColumns, null, null);
            queryLoader.RunDataQuery(serviceLocator, dataSource, dataSourceItem, query, loader, () => {
                InMemoryDataset dataset = loader.GetDataset();
                // Column 0 is the only column prepared above. The caller casts the result to
                // List<object>, so GetAllValues must return that type.
                object result = loader.GetAllValues(0);
                handler(result);
            }, errorHandler);
        }
    }
}
