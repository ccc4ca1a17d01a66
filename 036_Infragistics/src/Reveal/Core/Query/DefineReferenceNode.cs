/*
 * An expression that points at a DefineNode. When defines are rewritten, it follows the mapping
 * from old to new defines by list position.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    public class DefineReferenceNode : ExpressionNode
    {
        public DefineNode ReferencedDefine { get; private set; }

        public DefineReferenceNode(DefineNode referencedDefine)
        {
            this.ReferencedDefine = referencedDefine;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // This node can't take part in direct child replacement; the call always throws.
            throw new Exception("Unsupported");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            // oldDefinesList and newDefinesList are parallel lists, so a reference to old entry 2
            // becomes a reference to newDefinesList[2]; a define that isn't listed keeps this
            // node.
            var i = oldDefinesList.IndexOf(this.ReferencedDefine);
            if (i < 0)
            {
                return this;
            }

            return new DefineReferenceNode(newDefinesList[i]);
        }
    }
}
