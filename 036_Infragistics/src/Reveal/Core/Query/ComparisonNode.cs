/*
 * Pairs a ComparisonOperator with two operands and answers a replacement by building a new node
 * that keeps the operator.
 */
using System;

namespace Infragistics.Reveal.Core.Query
{
    public class ComparisonNode : BinaryOperationNode
    {
        public ComparisonOperator Operator{ get;  private set;}

        public ComparisonNode(ComparisonOperator op, ExpressionNode leftOperand, ExpressionNode rightOperand)
            : base(leftOperand, rightOperand)
        {
            Operator = op;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // The left side is checked first, so if the same instance sits on both sides, only the
            // left one is replaced.
            if (LeftOperand == oldNode)
            {
                return new ComparisonNode(Operator, (ExpressionNode)newNode, RightOperand);
            }
            if (RightOperand == oldNode)
            {
                return new ComparisonNode(Operator, LeftOperand, (ExpressionNode)newNode);
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            // Both sides are rewritten before they are compared. A new node is built if either
            // side returned a different instance; otherwise this is kept.
            var newLeft = LeftOperand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            var newRight = RightOperand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            if (newLeft != LeftOperand || newRight != RightOperand)
            {
                return new ComparisonNode(Operator, (ExpressionNode)newLeft, (ExpressionNode)newRight);
            }
            return this;
        }
    }
}
