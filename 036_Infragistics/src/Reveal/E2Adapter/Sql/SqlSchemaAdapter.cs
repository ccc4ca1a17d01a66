/*
 * Reads a table's columns from the SQL data store and hands the data layer a schema built from
 * them. The data source is resolved from the requested item and request context, the store fetches
 * the matching database object asynchronously, and the callback turns each column into a
 * TableSchemaColumn carrying its name, display name and data type before invoking the handler once
 * with the full list.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Core.Sql;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.Reveal.E2Adapter.Sql
{
    public class SqlSchemaAdapter
    {
        private readonly ISqlDataStore sqlDataStore;

        public SqlSchemaAdapter(ISqlDataStore sqlDataStore)
        {
            this.sqlDataStore = sqlDataStore;
        }

        public TaskHandle GetSchema(IDataLayerContext context, ProviderSchemaRequest request, DataLayerSchemaSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var dataSource = DashboardModelUtils.GetDataSource(request.DataSourceItem, request.RequestContext);
            return sqlDataStore.GetDatabaseObject(context.ServiceLocatorFactory.Create(context, request.RequestContext), dataSource, request.DataSourceItem, dbo =>
            {
                List<TableSchemaColumn> tableSchemaColumns = new List<TableSchemaColumn>();
                // The fetched object is cast to Table and each column to TableColumn; any other
                // type throws inside the callback.
                var columns = ((Table)dbo).Columns;
                for (int i = 0; i < columns.Count; i++)
                {
                    TableColumn column = (TableColumn)columns[i];
                    tableSchemaColumns.Add(new TableSchemaColumn(column.Name, column.DisplayName, column.DataType));
                }

                handler.Invoke(tableSchemaColumns);
            }, errorHandler);
        }
    }
}
