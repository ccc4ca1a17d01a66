/*
 * Binds a name to an expression so that other nodes can refer to it. Neither replacement method
 * changes the node; each returns a new DefineNode when the expression differs.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    public class DefineNode : QueryNode
    {
        public string Name { get; private set; }
        public ExpressionNode Expression { get; private set; }

        public DefineNode(string name, ExpressionNode expression)
        {
            this.Name = name;
            this.Expression = expression;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // This is a reference comparison: oldNode must be this exact Expression instance, or
            // an exception is thrown.
            if (this.Expression != oldNode)
            {
                throw new Exception("Invalid replacement element");
            }

            // The name is kept and only the expression is swapped, so the rebuilt define keeps the
            // same name.
            return new DefineNode(this.Name, (ExpressionNode)newNode);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            var newExpression = (ExpressionNode)this.Expression.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // Returning this when the rewritten expression is the same instance keeps node
            // identity, so callers comparing by reference see that nothing changed.
            if (newExpression != this.Expression)
            {
                return new DefineNode(this.Name, newExpression);
            }
            else
            {
                return this;
            }
        }
    }
}
