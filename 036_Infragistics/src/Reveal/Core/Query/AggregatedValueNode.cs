/*
 * Wraps one expression with a DashboardAggregationType and is never changed in place, so a
 * replacement below it yields a new node that carries the same aggregation type.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.Reveal.Core.Query
{
    public class AggregatedValueNode : ExpressionNode
    {
        public DashboardAggregationType AggregationType { get; private set; }
        public ExpressionNode AggregatedExpression { get; private set; }

        public AggregatedValueNode(DashboardAggregationType aggregationType, ExpressionNode aggregatedExpression)
        {
            AggregationType = aggregationType;
            AggregatedExpression = aggregatedExpression;
        }

        /// <summary>
        /// Called while a parent path is rebuilt upward. The only replaceable child is
        /// AggregatedExpression, matched by reference, and any other node throws.
        /// </summary>
        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            if (oldNode != AggregatedExpression)
            {
                throw new Exception("Invalid replacement element");
            }
            return new AggregatedValueNode(AggregationType, (ExpressionNode)newNode);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            var newAggregated = (ExpressionNode)AggregatedExpression.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // Returning this when the child came back unchanged lets the parent's own reference
            // check see no change either.
            if (newAggregated != AggregatedExpression)
            {
                return new AggregatedValueNode(AggregationType, newAggregated);
            }
            return this;
        }
    }
}
