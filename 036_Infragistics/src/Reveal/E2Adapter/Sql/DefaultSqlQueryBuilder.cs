/*
 * Builds SQL query text for a table by adapting the shared base query builder to a configurable
 * SQL dialect. The constructor sets base-builder flags from the dialect. The overrides ask the
 * dialect how to delimit identifiers, whether NULLS FIRST/LAST and COLLATE are supported, and how
 * aggregation functions are named. When the dialect defines a DATETRUNC function, date aggregation
 * is expressed as a DATETRUNC node list and rendered by a dialect-aware dataset query visitor;
 * otherwise the base implementation is used.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api.Dataset;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Aggregation;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Providers;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Core.Sql;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.E2Adapter.Sql
{
    public class DefaultSqlQueryBuilder : SqlBaseQueryBuilder
    {
        private readonly SqlDialect sqlDialect;

        public DefaultSqlQueryBuilder(string tableName, List<Field> filtersList, SqlDialect sqlDialect, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext, SummarizationSpec summarization, DatasetMetadata metadata)
          : base(tableName, filtersList, dataLayerContext, requestContext, summarization, metadata)
        {
            // The limit flag comes from the dialect, while the two alias flags are set to true for
            // every dialect.
            this.useAnsiSqlLimit = sqlDialect.AnsiSqlLimit;
            this.aggregationAliasIsActualFieldName = true;
            this.usePositionAlias = true;
            this.sqlDialect = sqlDialect;
        }

        protected override string GetSafeIdentifier(string fieldName)
        {
            return EngineUtility.DelimitSqlIdentifier(fieldName, this.sqlDialect.IdentifierDelimiter);
        }

        protected override bool SupportsNullsFirst()
        {
            return this.sqlDialect.NullsFirstLast;
        }

        protected override bool SupportsCollate()
        {
            return this.sqlDialect.Collate;
        }

        /// <summary>
        /// Renames the base builder's function name through the dialect's map: if the base yields a
        /// name found as a key, the mapped value is returned; otherwise the base name is returned
        /// unchanged.
        /// </summary>
        protected override string GetSqlAggregationFunction(DashboardAggregationType aggregationType)
        {
            string s = base.GetSqlAggregationFunction(aggregationType);
            if (this.sqlDialect.AggregationFunctions.ContainsKey(s))
                return (string)this.sqlDialect.AggregationFunctions[s];

            return s;
        }

        protected override string BuildDateAggregationExpression(Field field, SummarizationDateField dateField, DatasetField dsField, int fiscalYearStartMonth, DashboardDateAggregationType aggregationType, bool localTimeZone, DashboardDataType type, IDataLayerContext dataLayerContext)
        {
            // The node list puts the operands first: the aggregation-type constant, then the field
            // reference or the nodes parsed from the field's expression. The DATETRUNC function
            // node comes last and takes 2 arguments.
            string text = "DATETRUNC";
            if (this.sqlDialect.Functions.Get(text) != null)
            {
                List<object> list = new List<object>();
                list.Add(new DatasetQueryConstantNode(null, DashboardEnumSerialization.WriteDateAggregationType(aggregationType)));
                if (field.Expression != null)
                {
                    // A calculated field's expression is parsed and evaluated into dataset query
                    // nodes. Any error while creating those nodes throws, with the error text
                    // appended to the message.
                    ExprParsedExpression exprParsedExpression = ExpressionParser.Parse(field.Expression);
                    ExprEvaluator exprEvaluator = new ExprEvaluator(new ExprEvaluationContext(null, dataLayerContext), exprParsedExpression.Nodes);
                    List<object> nodes = exprEvaluator.GetNodes();
                    List<object> list2 = ExprAggregationFunctionNode.GetDatasetQueryNodes(exprEvaluator.GetEvaluationContext(), nodes, delegate (ReportPlusError e)
                    {
                        throw new Exception("Failed to create the expression nodes\n" + ((e != null) ? e.ToString() : null));
                    });
                    list.AddRange(list2);
                }
                else
                {
                    list.Add(new DatasetQueryFieldReferenceNode(field.FieldName));
                }

                list.Add(new DatasetQueryFunctionNode(text, 2));
                DefaultSqlDatasetQueryVisitor defaultSqlDatasetQueryVisitor = new DefaultSqlDatasetQueryVisitor(dataLayerContext, this.sqlDialect);
                // Visitor errors are only logged, not thrown, and the visitor's result is returned
                // as the expression.
                return defaultSqlDatasetQueryVisitor.VisitNodeList(list, delegate (ReportPlusError e)
                {
                    logger.Error("Failed to generate date aggregation expression: {}", (object)e);
                });
            }

            return base.BuildDateAggregationExpression(field, dateField, dsField, fiscalYearStartMonth, aggregationType, localTimeZone, type, dataLayerContext);
        }
    }
}
