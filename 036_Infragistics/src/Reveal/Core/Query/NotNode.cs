/*
 * Logical negation of a single operand; the node is rebuilt rather than changed when its operand
 * is replaced or its defines are rewritten.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    public class NotNode : UnaryOperationNode
    {
        public NotNode(ExpressionNode operand) : base(operand)
        {
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // Only the operand itself, compared by reference, can be replaced; any other node
            // throws.
            if (Operand != oldNode)
            {
                throw new Exception("Invalid replacement element");
            }

            return new NotNode((ExpressionNode)newNode);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            var newOperand = (ExpressionNode)this.Operand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // A new NotNode is created only if the operand rewrite returned a different instance;
            // otherwise this node is kept, so unchanged subtrees are shared.
            if (newOperand != Operand)
            {
                return new NotNode(newOperand);
            }
            else
            {
                return this;
            }
        }
    }
}
