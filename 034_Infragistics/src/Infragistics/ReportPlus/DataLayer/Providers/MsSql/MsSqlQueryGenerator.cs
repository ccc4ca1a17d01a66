/*
 * Adapts the shared SQL query generation to Microsoft SQL Server. The base class obtains the SQL
 * Server query builder and dataset query visitor from the factory overrides here. Identifiers are
 * bracket-quoted, and the First and Last aggregations are reported as unsupported.
 */
using Infragistics.ReportPlus.DataLayer.Api.Dataset;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Providers.Composite.Cql;
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql
{
    public class MsSqlQueryGenerator : BaseSqlQueryGenerator
    {
        public MsSqlQueryGenerator(string table, DatasetMetadata dsMetadata)
          : base(table, dsMetadata)
        {
        }

        protected override SqlBaseQueryBuilder GetNewQueryBuilder(
          string tableName,
          List<Field> filters,
          IDataLayerContext dataLayerContext,
          IDataLayerRequestContext requestContext,
          SummarizationSpec summarizationSpec,
          DatasetMetadata metadata)
        {
            return new MsSqlQueryBuilder(tableName, filters, dataLayerContext, requestContext, summarizationSpec, metadata);
        }

        protected override string GetSafeIdentifier(string name)
        {
            // Only one trailing space is rewritten, as "%20"; any spaces before it stay as they
            // are.
            if (name.EndsWith(" "))
            {
                name = name.Substring(0, name.Length - 1) + "%20";
            }
            // Doubling each closing bracket keeps it from ending the quoted name early, e.g. "a]b
            // " becomes "a]b%20" and then "[a]]b%20]".
            return "[" + name.Replace("]", "]]") + "]";
        }

        protected override bool SupportsAggregation(DashboardAggregationType aggregation)
        {
            // First and Last return false here, and every other aggregation takes the base class's
            // answer.
            switch (aggregation)
            {
                default:
                    return base.SupportsAggregation(aggregation);
                case DashboardAggregationType.First:
                case DashboardAggregationType.Last:
                    return false;
            }
        }

        protected override BaseSqlDatasetQueryVisitor CreateDatasetQueryVisitor(
          IDataLayerContext context,
          DatasetQuery query)
        {
            return new MsSqlDatasetQueryVisitor(context);
        }

        public override IQuery GenerateQuery(
          IDataLayerContext context,
          CqlSelectStatementNode cqlStatement,
          DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not implemented"));
            return null;
        }
    }
}
