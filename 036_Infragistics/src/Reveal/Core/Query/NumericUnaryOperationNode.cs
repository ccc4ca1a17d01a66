/*
 * Applies a unary numeric operator such as plus or minus to a single operand. The operator is
 * carried over unchanged whenever the node is rebuilt during replacement or define rewriting.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    public class NumericUnaryOperationNode : UnaryOperationNode
    {
        public NumericUnaryOperator Operator { get; private set; }

        public NumericUnaryOperationNode(ExpressionNode operand, NumericUnaryOperator op)
            : base(operand)
        {
            this.Operator = op;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // oldNode must be the current operand instance; any other node makes the replacement
            // fail with an exception.
            if (Operand != oldNode)
            {
                throw new Exception("Invalid replacement element");
            }

            // Operator is passed along so the rebuilt node keeps the same sign operation on its
            // new operand.
            return new NumericUnaryOperationNode((ExpressionNode)newNode, Operator);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            var newOperand = (ExpressionNode)this.Operand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // The identity check on the rewritten operand decides between creating a new node and
            // returning this unchanged, so unchanged subtrees are shared rather than copied.
            if (newOperand != Operand)
            {
                return new NumericUnaryOperationNode(newOperand, this.Operator);
            }
            else
            {
                return this;
            }
        }
    }
}
