/*
 * Applies a NumericOperator to two operands. On replacement it builds a new node that keeps the
 * operator and the untouched side.
 */
using System;

namespace Infragistics.Reveal.Core.Query
{
    public class NumericBinaryOperationNode : BinaryOperationNode
    {
        public NumericOperator Operator{ get; private set;}
        public NumericBinaryOperationNode(NumericOperator op, ExpressionNode leftOperand, ExpressionNode rightOperand)
            : base(leftOperand, rightOperand)
        {
            Operator = op;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // The left side is tested first, so if one instance is used on both sides, only the
            // left copy is replaced. For example, x + x with x swapped for y gives y + x.
            if (LeftOperand == oldNode)
            {
                return new NumericBinaryOperationNode(Operator, (ExpressionNode)newNode, RightOperand);
            }
            if (RightOperand == oldNode)
            {
                return new NumericBinaryOperationNode(Operator, LeftOperand, (ExpressionNode)newNode);
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            var newLeft = LeftOperand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            var newRight = RightOperand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // Both sides are rewritten first. A change on either side yields a new node; otherwise
            // this is kept.
            if (newLeft != LeftOperand || newRight != RightOperand)
            {
                return new NumericBinaryOperationNode(Operator, (ExpressionNode)newLeft, (ExpressionNode)newRight);
            }
            return this;
        }
    }
}
