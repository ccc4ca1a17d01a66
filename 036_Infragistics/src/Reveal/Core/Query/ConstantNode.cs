/*
 * A leaf expression that wraps a fixed value of any type. It has no children, so direct
 * replacement throws and define rewriting returns the node unchanged.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    public class ConstantNode : ExpressionNode
    {
        public System.Object Value { get; private set; }

        public ConstantNode(object v)
        {
            this.Value = v;
        }

        /// <summary>
        /// A leaf has no child to swap, so every replacement request throws.
        /// </summary>
        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            return this;
        }
    }
}
