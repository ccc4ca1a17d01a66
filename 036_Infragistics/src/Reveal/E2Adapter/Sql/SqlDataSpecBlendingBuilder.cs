/*
 * Extends a tabular data spec with fields from tables related to its own table, walking
 * relationships breadth-first from the starting table. Each queue entry names a table to load;
 * every entry after the first also carries the left spec and the join columns linking it to a
 * table already loaded. VisitNextTable takes entries one at a time, loads each table
 * asynchronously from the data store and attaches its fields to the left spec under a generated
 * alias. It queues related tables only while the depth is below maxDepth. When the queue empties,
 * the handler receives the original data spec, now extended.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.Shared;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Core.Sql;

namespace Infragistics.Reveal.E2Adapter.Sql
{
    public class SqlDataSpecBlendingBuilder
    {
        private readonly ISqlDataStore sqlDataStore;
        /// <summary>
        /// Issues one alias per joined table, with numbering scoped to this builder instance.
        /// </summary>
        private readonly TableAliasGenerator tableAliasGenerator;
        /// <summary>
        /// With maxDepth 1, only tables directly related to the starting table are added; their own
        /// relationships are not followed.
        /// </summary>
        private int maxDepth = 1;

        public SqlDataSpecBlendingBuilder(ISqlDataStore sqlDataStore)
        {
            this.sqlDataStore = sqlDataStore;
            this.tableAliasGenerator = new TableAliasGenerator();
        }

        public TaskHandle ExtendDataSpecWithAdditionalTables(IDataLayerContext context, RequestContext requestContext, TabularDataSpec dataSpec, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var dataSource = DashboardModelUtils.GetDataSource(dataSpec.DataSourceItem, requestContext);
            // The starting entry has depth 0 and no left spec, and it carries the given spec as
            // its right spec, so that spec is extended rather than rebuilt.
            string tableName = (string)dataSpec.DataSourceItem.Properties.GetObjectValue(EngineConstants.TablePropertyName);
            var serviceLocator = context.ServiceLocatorFactory.Create(context, requestContext);
            CPList visitQueue = new CPList();
            var visitData = new SqlDataSpecBlendingBuilderVisitData();
            visitData.Depth = 0;
            visitData.RightDataSpec = dataSpec;
            visitData.RightTableName = tableName;
            visitQueue.Add(visitData);

            // The visited-tables dictionary maps each name to itself and is used only as a set.
            return VisitNextTable(visitQueue, new CPDictionary(), serviceLocator, dataSource, delegate
            {
                handler(dataSpec);
            }, errorHandler);
        }

        /// <summary>
        /// Handles one queue entry per call. The next call is made from the data store's callback
        /// and added as an internal task of this handle, so tables load one after another.
        /// </summary>
        private TaskHandle VisitNextTable(CPList visitQueue, CPDictionary visitedTables, IServiceLocator serviceLocator, BaseDataSource dataSource, ExecutionBlock handler, DataLayerErrorBlock errorHandler)
        {
            var th = new TaskHandle();
            if (visitQueue.Count > 0)
            {
                var visitData = (SqlDataSpecBlendingBuilderVisitData)visitQueue[0];
                visitQueue.RemoveAt(0);
                // A table already visited is skipped without being loaded, so a table reached
                // through two relationships is joined only the first time.
                if (visitedTables.ContainsKey(visitData.RightTableName))
                {
                    th.AddInternalTask(VisitNextTable(visitQueue, visitedTables, serviceLocator, dataSource, handler, errorHandler));
                    return th;
                }

                th.AddInternalTask(sqlDataStore.GetDatabaseObject(serviceLocator, dataSource, visitData.RightTableName, delegate (object obj)
                {
                    Table table = (Table)obj;
                    // Marked as visited under the name the store returns, which is later compared
                    // with the Table1/Table2 names from relationships.
                    visitedTables[table.Name] = table.Name;
                    // Related tables get a new spec with one field per column, backed by a new
                    // item in the same data source.
                    if (visitData.RightDataSpec == null)
                    {
                        var dataSourceItem = SqlMetadataProviderAdapter.CreateDataSourceItem(dataSource.Id, table);
                        visitData.RightDataSpec = BuildSimpleDataSpec(dataSourceItem, table);
                    }

                    if (visitData.LeftDataSpec != null)
                    {
                        string rightTableName = tableAliasGenerator.NextAlias();
                        visitData.LeftDataSpec.AddAdditionalFields(visitData.RightDataSpec, rightTableName, visitData.LeftColumn, visitData.RightColumn, false);
                    }

                    // Example: the start table at depth 0 queues its related tables at depth 1.
                    // Those tables are loaded and joined, but because 1 is not below maxDepth,
                    // their relationships are not queued.
                    if (visitData.Depth < maxDepth && table.Relationships != null)
                    {
                        var relationships = table.Relationships;
                        for (int i = 0; i < relationships.Count; i++)
                        {
                            var tableName = table.Name;
                            var removeTable = false;
                            TableRelationship relationshipInfo = (TableRelationship)relationships[i];
                            var newVisitData = new SqlDataSpecBlendingBuilderVisitData();
                            newVisitData.Depth = visitData.Depth + 1;
                            newVisitData.LeftDataSpec = visitData.RightDataSpec;
                            // The current table becomes the left side. Columns are swapped when it
                            // appears as Table2, so LeftColumn always belongs to the current
                            // table.
                            if (tableName == relationshipInfo.Table1)
                            {
                                // An entry is queued only when the current table is on the many
                                // side: ManyToOne seen from Table1, or OneToMany seen from Table2.
                                // Every other relationship, including one naming neither table, is
                                // dropped.
                                if (relationshipInfo.Cardinality == RelationshipCardinality.ManyToOne)
                                    removeTable = true;
                                newVisitData.LeftColumn = relationshipInfo.Column1;
                                newVisitData.RightColumn = relationshipInfo.Column2;
                                newVisitData.RightTableName = relationshipInfo.Table2;
                            }
                            else if (tableName == relationshipInfo.Table2)
                            {
                                if (relationshipInfo.Cardinality == RelationshipCardinality.OneToMany)
                                    removeTable = true;
                                newVisitData.LeftColumn = relationshipInfo.Column2;
                                newVisitData.RightColumn = relationshipInfo.Column1;
                                newVisitData.RightTableName = relationshipInfo.Table1;
                            }

                            if (removeTable)
                                visitQueue.Add(newVisitData);
                        }
                    }

                    // Moves to the next entry only after this table has loaded. A store error goes
                    // to errorHandler, and no further tables are visited.
                    th.AddInternalTask(VisitNextTable(visitQueue, visitedTables, serviceLocator, dataSource, handler, errorHandler));
                }, errorHandler));
            }
            else
                handler();

            return th;
        }

        /// <summary>
        /// Lists every column as a field with its name and type; labels are left unset.
        /// </summary>
        private TabularDataSpec BuildSimpleDataSpec(BaseDataSourceItem dataSourceItem, Table table)
        {
            TabularDataSpec spec = new TabularDataSpec();
            spec.DataSourceItem = dataSourceItem;
            for (int i = 0; i < table.Columns.Count; i++)
            {
                var currentColumn = (TableColumn)table.Columns[i];
                AddField(spec, currentColumn.Name, currentColumn.DataType);
            }

            return spec;
        }

        private static Field AddField(TabularDataSpec spec, string fieldName, DashboardDataType type)
        {
            Field field = new Field();
            field.FieldName = fieldName;
            field.FieldType = type;
            spec.Fields.Add(field);
            return field;
        }
    }

    /// <summary>
    /// One queue entry: the table to load, plus the left spec and join columns that attach it to
    /// its parent.
    /// </summary>
    public class SqlDataSpecBlendingBuilderVisitData
    {
        /// <summary>
        /// 0 for the starting table; each related entry is one more than the entry that queued it.
        /// </summary>
        public int Depth { get; set; }

        public TabularDataSpec LeftDataSpec { get; set; }

        public string LeftColumn { get; set; }

        public TabularDataSpec RightDataSpec { get; set; }

        public string RightColumn { get; set; }

        public string RightTableName { get; set; }
    }
}
