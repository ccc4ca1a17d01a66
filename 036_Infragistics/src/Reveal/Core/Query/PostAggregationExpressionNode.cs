/*
 * Wraps one expression, which DFSVisitor reports as its only child. A replacement gives a new
 * wrapper around the new expression.
 */
using System;

namespace Infragistics.Reveal.Core.Query
{
    public class PostAggregationExpressionNode : ExpressionNode
    {
        public ExpressionNode Expression { get; private set; }
        public PostAggregationExpressionNode(ExpressionNode node)
        {
            Expression = node;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // The wrapped Expression is the only valid target, and the check is by reference.
            if (Expression == oldNode)
            {
                return new PostAggregationExpressionNode((ExpressionNode)newNode);
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            var newNode = (ExpressionNode)Expression.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // Only a different returned instance causes a new wrapper, so an untouched subtree
            // keeps this.
            if (newNode != Expression)
            {
                return new PostAggregationExpressionNode(newNode);
            }
            return this;
        }
    }
}
