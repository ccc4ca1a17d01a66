/*
 * Holds the operand list of a logical AND. Every change gives a fresh node built on a copied list,
 * so this node and its list stay as they were.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    public class AndOperationNode : ExpressionNode
    {
        public List<ExpressionNode> Operands { get; private set; }

        public AndOperationNode(List<ExpressionNode> operands)
        {
            Operands = operands;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // Only the first operand that is the same instance as oldNode is swapped, at the same
            // index. For operands [a, b, c] with b replaced by x, the result holds [a, x, c].
            for (int i = 0; i < Operands.Count; i++)
            {
                if (Operands[i] == oldNode)
                {
                    var newOperands = new List<ExpressionNode>();
                    newOperands.AddRange(Operands);
                    newOperands.RemoveAt(i);
                    newOperands.Insert(i, (ExpressionNode)newNode);
                    return new AndOperationNode(newOperands);
                }
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            var needsChange = false;
            var newOperands = new List<ExpressionNode>();

            for (var i = 0; i < Operands.Count; i++)
            {
                var oldOperand = Operands[i];
                var newOperand = (ExpressionNode)oldOperand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
                newOperands.Add(newOperand);
                if (newOperand != oldOperand)
                {
                    needsChange = true;
                }
            }

            // Every operand is rewritten and kept in order. If none came back as a new instance,
            // this is returned, so parents comparing by reference keep their identity too.
            if (!needsChange)
            {
                return this;
            }

            return new AndOperationNode(newOperands);
        }
    }
}
