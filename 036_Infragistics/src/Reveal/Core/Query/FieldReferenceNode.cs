/*
 * A leaf expression that names a field by string. With no children, direct replacement throws and
 * define rewriting returns the same instance.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    public class FieldReferenceNode : ExpressionNode
    {
        public string FieldName { get; private set; }

        public FieldReferenceNode(string field)
        {
            this.FieldName = field;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            throw new Exception("Invalid replacement element");
        }

        /// <summary>
        /// A field reference can't contain a define, so the node is returned as is, which lets
        /// parents detect that nothing changed.
        /// </summary>
        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            return this;
        }
    }
}
