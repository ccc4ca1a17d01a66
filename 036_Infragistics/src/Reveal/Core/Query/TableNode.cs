/*
 * A plain table query built from the BaseTableNode parts. Each replacement or define rewrite
 * builds a new TableNode that keeps Limit.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    public class TableNode : BaseTableNode
    {
        public TableNode(DefinesListNode definesList, ProjectionNode projection, ExpressionNode searchCondition,
                         SortSpecificationListNode sortSpecificationList, int? limit)
            : base(definesList, projection, searchCondition, sortSpecificationList, limit)
        {
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // Children are matched by reference in the order defines, projection, search
            // condition, sort list. A node in none of these slots throws, so the path being
            // rebuilt must name a direct child.
            if (DefinesList == oldNode)
            {
                return new TableNode((DefinesListNode)newNode, Projection, SearchCondition, SortSpecificationList, Limit);
            }
            if (Projection == oldNode)
            {
                return new TableNode(DefinesList, (ProjectionNode)newNode, SearchCondition, SortSpecificationList, Limit);
            }
            if (SearchCondition == oldNode)
            {
                return new TableNode(DefinesList, Projection, (ExpressionNode)newNode, SortSpecificationList, Limit);
            }
            if (SortSpecificationList == oldNode)
            {
                return new TableNode(DefinesList, Projection, SearchCondition, (SortSpecificationListNode)newNode, Limit);
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            // The projection, search condition and sort list are rewritten against the old and new
            // defines, and the defines part becomes a new DefinesListNode over newDefinesList.
            var newProjectionNode = (ProjectionNode)Projection.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            var newSearchExpression = (ExpressionNode)SearchCondition.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            var newSortSpecificationList = (SortSpecificationListNode)SortSpecificationList.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // A new node is returned every time, even when no part changed.
            return new TableNode(new DefinesListNode(newDefinesList), newProjectionNode, newSearchExpression, newSortSpecificationList, Limit);
        }
    }
}
