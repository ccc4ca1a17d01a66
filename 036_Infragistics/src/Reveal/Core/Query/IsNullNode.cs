/*
 * Tests its single operand for null. Replacing that operand, directly or through define rewriting,
 * gives a new IsNullNode.
 */
using System;

namespace Infragistics.Reveal.Core.Query
{
    public class IsNullNode : UnaryOperationNode
    {
        public IsNullNode(ExpressionNode operand) : base(operand)
        {
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // The operand is matched by reference, and any other node throws because it cannot be
            // a child here.
            if (Operand != oldNode)
            {
                throw new Exception("Invalid replacement element");
            }
            return new IsNullNode((ExpressionNode)newNode);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            var newExpression = (ExpressionNode)Operand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // Returning this when nothing changed keeps the identity check in the parent valid.
            if (newExpression != Operand)
            {
                return new IsNullNode(newExpression);
            }
            return this;
        }
    }
}
