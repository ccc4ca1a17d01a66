/*
 * Turns dataset query function calls and field references into SQL text for one SQL dialect, on
 * top of the shared base visitor. Each function name is uppercased and looked up in the dialect's
 * function table. A string entry renames the call, and an ISqlExpressionGenerator entry builds the
 * SQL itself. AND and OR fall back to the base visitor's own handling only when the dialect has no
 * entry for them. Field names are wrapped in the dialect's identifier delimiter.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api.Dataset;
using Infragistics.ReportPlus.DataLayer.Query.Visitor;
using Infragistics.Reveal.Core.Query;
using Infragistics.Reveal.Core.Sql;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;


namespace Infragistics.Reveal.E2Adapter.Sql
{
    public class DefaultSqlDatasetQueryVisitor : BaseSqlDatasetQueryVisitor
    {
        private readonly SqlDialect sqlDialect;

        public DefaultSqlDatasetQueryVisitor(IDataLayerContext context, SqlDialect sqlDialect) : base(context)
        {
            this.sqlDialect = sqlDialect;
        }

        protected override String VisitFunction(DatasetQueryFunctionNode node, Stack<object> stack, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler)
        {
            string functionName = node.FunctionName.ToUpperInvariant();
            object v = sqlDialect.Functions.Get(functionName);
            if (v is string)
            {
                return VisitFunctionWithName(node, stack, (string)v, errorHandler);
            }
            else if (v is ISqlExpressionGenerator)
            {
                // ProcessParameters works on the stack passed in, so a copy is taken first;
                // E2QueryProducerVisitor then visits the same node with that copy to build the
                // FunctionNode the generator receives.
                Stack<Object> clonedStack = NativeDataLayerUtility.CloneStack(stack);
                List<string> parameters = ProcessParameters(node, stack, errorHandler);
                // A null parameter list ends the visit with null instead of a generated
                // expression.
                if (parameters == null)
                {
                    return null;
                }
                E2QueryProducerVisitor v2 = new E2QueryProducerVisitor(_context);
                v2.Visit(node, clonedStack, errorHandler);
                Reverse(parameters);
                return ((ISqlExpressionGenerator)v).GenerateExpression((FunctionNode)v2.LastNode, parameters);
            }
            else if (functionName == "AND")
            {
                return VisitAnd(node, stack, errorHandler);
            }
            else if (functionName == "OR")
            {
                return VisitOr(node, stack, errorHandler);
            }
            else
            {
                return UnsupportedFunction(node, errorHandler);
            }
        }

        protected override string VisitFieldReference(DatasetQueryFieldReferenceNode node, Stack<object> stack, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler)
        {
            return EngineUtility.DelimitSqlIdentifier(node.FieldName, sqlDialect.IdentifierDelimiter);
        }

        private static void Reverse(List<string> list)
        {
            // Swaps in place from both ends; with an odd count the middle element stays put, e.g.
            // [a, b, c] becomes [c, b, a].
            for (int i = 0; i < list.Count / 2; i++)
            {
                String tmp = list[i];
                list[i] = list[list.Count - 1 - i];
                list[list.Count - 1 - i] = tmp;
            }
        }
    }
}
