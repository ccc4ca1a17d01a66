/*
 * Implements the data layer's ISqlClient on top of an ISqlQueryLoader. RunDataQuery builds a table
 * schema from the requested fields and lets the data loader prepare it. Only after that does it
 * pass the query to the query loader, with a service locator created for this request.
 * VerifyConnection performs no check and reports success at once.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Providers.Sql;
using Infragistics.Reveal.Core.Sql;
using System.Collections.Generic;

namespace Infragistics.Reveal.E2Adapter.Sql
{
    internal partial class SqlClientAdapter : ISqlClient
    {
        private readonly ISqlQueryLoader sqlQueryLoader;

        public SqlClientAdapter(ISqlQueryLoader sqlQueryLoader)
        {
            this.sqlQueryLoader = sqlQueryLoader;
        }

        public TaskHandle RunDataQuery(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, BaseDataSourceItem dsItem, string query, List<Field> fieldList, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // One schema column per field, in the same order as fieldList, taken from the field's
            // name, label and type.
            List<TableSchemaColumn> schema = new List<TableSchemaColumn>();
            for (int i = 0; i < fieldList.Count; i++)
            {
                Field field = fieldList[i];
                schema.Add(new TableSchemaColumn(field.FieldName, field.FieldLabel, field.FieldType));
            }

            // When Prepare returns null, the query is not run and an empty TaskHandle is returned;
            // the success handler is not called here.
            if (loader.Prepare(schema, context, errorHandler) == null)
                return new TaskHandle();

            return sqlQueryLoader.RunDataQuery(context.ServiceLocatorFactory.Create(context, requestContext), ds, dsItem, query, fieldList, loader, handler, errorHandler);
        }

        public TaskHandle VerifyConnection(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, AuthenticationInfo authenticationInfo, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The success handler runs synchronously, before the handle is returned.
            handler();

            return new TaskHandle();
        }
    }
}
