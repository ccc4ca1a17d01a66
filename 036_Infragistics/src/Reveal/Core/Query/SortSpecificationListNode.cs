/*
 * Holds the ordered sort keys of a table query. A replacement or define rewrite gives a new list
 * node over a copied list, so this node and its list stay unchanged.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    public class SortSpecificationListNode : QueryNode
    {
        public List<SortSpecificationNode> SortSpecificationList { get; private set; }

        public SortSpecificationListNode(List<SortSpecificationNode> sortSpecificationList)
        {
            SortSpecificationList = sortSpecificationList;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            for (int i = 0; i < SortSpecificationList.Count; i++)
            {
                // Only the first entry that is the same instance as oldNode is swapped, at its
                // index, which keeps the sort priority order. [a, b, c] with a replaced by d gives
                // [d, b, c].
                if (SortSpecificationList[i] == oldNode)
                {
                    var newColumnList = new List<SortSpecificationNode>();
                    newColumnList.AddRange(SortSpecificationList);
                    newColumnList.RemoveAt(i);
                    newColumnList.Insert(i, (SortSpecificationNode)newNode);
                    return new SortSpecificationListNode(newColumnList);
                }
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            var needsChange = false;
            var newSortList = new List<SortSpecificationNode>();

            for (var i = 0; i < SortSpecificationList.Count; i++)
            {
                var oldSortSpec = SortSpecificationList[i];
                var newSortSpec = (SortSpecificationNode)oldSortSpec.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
                newSortList.Add(newSortSpec);
                if (newSortSpec != oldSortSpec)
                {
                    needsChange = true;
                }
            }

            // If every sort specification came back as the same instance, this is returned, so
            // callers comparing by reference see no change.
            if (!needsChange)
            {
                return this;
            }

            return new SortSpecificationListNode(newSortList);
        }
    }
}
