/*
 * Embeds a table query as a single-value expression. Replacement and define rewriting both return
 * a new node around the new table when it differs.
 */
using System;

namespace Infragistics.Reveal.Core.Query
{
    public class ScalarSubQueryNode : SubQueryNode
    {
        public ScalarSubQueryNode(BaseTableNode node) : base(node)
        {
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            if (oldNode != QueryTableExpression)
            {
                throw new Exception("Invalid replacement element");
            }
            return new ScalarSubQueryNode((BaseTableNode)newNode);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            // TableNode and SummarizationNode always return a new instance here, so a node around
            // either of them is rebuilt every time.
            var newNode = (BaseTableNode)QueryTableExpression.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            if (newNode != QueryTableExpression)
            {
                return new ScalarSubQueryNode(newNode);
            }
            return this;
        }
    }
}
