/*
 * Pairs one sort key expression with a descending flag, and copies the flag unchanged whenever the
 * key is replaced or rewritten.
 */
using System;

namespace Infragistics.Reveal.Core.Query
{
    public class SortSpecificationNode : QueryNode
    {
        public ExpressionNode SortKey { get; private set; }
        public bool IsDescending { get; private set; }

        public SortSpecificationNode(ExpressionNode sortKey, bool isDescending)
        {
            SortKey = sortKey;
            IsDescending = isDescending;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // SortKey is the only child node, so any other target throws.
            if (SortKey != oldNode)
            {
                throw new Exception("Invalid replacement element");
            }
            return new SortSpecificationNode((ExpressionNode)newNode, IsDescending);
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(System.Collections.Generic.List<DefineNode> oldDefinesList, System.Collections.Generic.List<DefineNode> newDefinesList)
        {
            var newSortKey = (ExpressionNode)SortKey.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // A new node is made only when the key came back as a different instance. For example,
            // a key rewritten against new defines gives a new node with the same IsDescending.
            if (newSortKey != SortKey)
            {
                return new SortSpecificationNode(newSortKey, IsDescending);
            }
            return this;
        }
    }
}
