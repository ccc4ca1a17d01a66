/*
 * Truncates a date expression to a DashboardDateAggregationType part. It is rebuilt, never
 * changed, when its child is replaced or its defines are rewritten.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.Reveal.Core.Query
{
    public class DateTruncNode : ExpressionNode
    {
        public ExpressionNode DateExpression { get; private set; }
        public DashboardDateAggregationType DatePart { get; private set; }
        public DateTruncNode(ExpressionNode dateExpression, DashboardDateAggregationType datePart)
        {
            DateExpression = dateExpression;
            DatePart = datePart;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // DateExpression is the only child, so any other node means the path does not lead
            // through here.
            if (DateExpression != oldNode)
            {
                throw new Exception("Invalid replacement element");
            }
            return new DateTruncNode((ExpressionNode)newNode, DatePart);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            var newDateExpression = (ExpressionNode)DateExpression.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // A new node is built only for a different returned expression, and the date part is
            // carried over unchanged; otherwise this is kept.
            if (newDateExpression != DateExpression)
            {
                return new DateTruncNode(newDateExpression, DatePart);
            }
            return this;
        }
    }
}
