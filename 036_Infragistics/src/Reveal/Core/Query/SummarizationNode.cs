/*
 * A table query that adds a condition applied after summarizing, on top of the parts in
 * BaseTableNode. Replacement swaps the one matching child and copies the rest, while define
 * rewriting rebuilds every part and always returns a new node.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    public class SummarizationNode : BaseTableNode
    {
        /// <summary>
        /// DFSVisitor reports this after the sort list, which makes it the last child visited.
        /// </summary>
        public ExpressionNode PostSummarizationCondition { get; private set; }
        public SummarizationNode(DefinesListNode definesList, ProjectionNode projection, ExpressionNode searchCondition,
            ExpressionNode postSummarizationCondition,  SortSpecificationListNode sortSpecificationList, int? limit)
            : base(definesList, projection, searchCondition, sortSpecificationList, limit)
        {
            PostSummarizationCondition = postSummarizationCondition;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // The checks run in a fixed order and match by reference, so the first matching slot
            // wins. Limit and the other parts pass through unchanged.
            if (DefinesList == oldNode)
            {
                return new SummarizationNode((DefinesListNode)newNode, Projection, SearchCondition, PostSummarizationCondition, SortSpecificationList, Limit);
            }
            if (Projection == oldNode)
            {
                return new SummarizationNode(DefinesList, (ProjectionNode)newNode, SearchCondition, PostSummarizationCondition, SortSpecificationList, Limit);
            }
            if (SearchCondition == oldNode)
            {
                return new SummarizationNode(DefinesList, Projection, (ExpressionNode)newNode, PostSummarizationCondition, SortSpecificationList, Limit);
            }
            if (PostSummarizationCondition == oldNode)
            {
                return new SummarizationNode(DefinesList, Projection, SearchCondition, (ExpressionNode)newNode, SortSpecificationList, Limit);
            }
            if (SortSpecificationList == oldNode)
            {
                return new SummarizationNode(DefinesList, Projection, SearchCondition, PostSummarizationCondition, (SortSpecificationListNode)newNode, Limit);
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            // The old DefinesList itself is not rewritten. It is replaced by a new DefinesListNode
            // over newDefinesList, while the projection, both conditions and the sort list are
            // rewritten against the two lists.
            var newProjectionNode = (ProjectionNode)Projection.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            var newSearchExpression = (ExpressionNode)SearchCondition.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            var newSortSpecificationList = (SortSpecificationListNode)SortSpecificationList.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            var newPostSummarizationCondition = (ExpressionNode)PostSummarizationCondition.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            // Unlike the expression nodes, this never returns this, so the result is a new node
            // even when no part changed.
            return new SummarizationNode(new DefinesListNode(newDefinesList), newProjectionNode, newSearchExpression, newPostSummarizationCondition, newSortSpecificationList, Limit);
        }
    }
}
