/*
 * Walks a query tree depth first and hands each node below the start node to a callback, together
 * with the list of its ancestors; returning false from the callback ends the walk. The static
 * Visit seeds path with the start node. Every later node goes through Found, which snapshots path,
 * calls the callback and, only on true, pushes the node, visits its children through the matching
 * override and pops it again. The Stop flag is shared by all overrides, so once it is set every
 * pending Found returns at once. The ancestor list has the shape QueryNode.QueryByReplacing takes.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    /// <summary>
    /// Calls the {@code callback} on every node in a depth first traversal.  If the callback
    /// function returns false the traversal is canceled and no further nodes are visited.
    /// </summary>
    public class DFSVisitor : QueryNodesVisitor
    {
        /// <summary>
        /// Ancestors of the node being visited, with the start node first. Entries are pushed and
        /// popped around each recursion, so the list ends with the current parent.
        /// </summary>
        private readonly List<object> path;
        /// <summary>
        /// One list is reused for every callback. Found clears and refills it, so a callback that
        /// keeps it beyond its own call must copy it.
        /// </summary>
        private readonly List<object> pathForCallback;
        public FoundNode Callback { get; private set; }

        /// <summary>
        /// The static Visit passes the start node here, or null when that node is not a
        /// BaseTableNode.
        /// </summary>
        public DFSVisitor(BaseTableNode tableExpressionNode) : base(tableExpressionNode)
        {
            path = new List<object>();
            pathForCallback = new List<object>();
        }

        public static void Visit(QueryNode node, FoundNode callback)
        {
            var visitor = new DFSVisitor(node as BaseTableNode)
            {
                Callback = callback
            };
            // The start node becomes the first ancestor of everything below it, but it is never
            // itself passed to the callback.
            visitor.path.Add(node);
            visitor.Visit(node);
            visitor.path.RemoveAt(visitor.path.Count - 1);
        }

        protected override void VisitAggregatedValue(AggregatedValueNode node)
        {
            Found(node.AggregatedExpression);
        }

        protected override void VisitAndOperation(AndOperationNode node)
        {
            foreach (ExpressionNode operand in node.Operands)
            {
                Found(operand);
                // Found already returns when Stop is set, so this check only spares the remaining
                // iterations.
                if (Stop)
                {
                    break;
                }
            }
        }

        /// <summary>
        /// Constants and field references have no child nodes to report.
        /// </summary>
        protected override void VisitConstant(ConstantNode node)
        {
        }

        protected override void VisitDateTrunc(DateTruncNode node)
        {
            Found(node.DateExpression);
        }

        protected override void VisitDefine(DefineNode node)
        {
            Found(node.Expression);
        }

        /// <summary>
        /// Following the reference means a define is reported again under each reference to it,
        /// besides once under the defines list, with a different path each time.
        /// </summary>
        protected override void VisitDefineReference(DefineReferenceNode node)
        {
            Found(node.ReferencedDefine);
        }

        protected override void VisitDefinesList(DefinesListNode node)
        {
            foreach (DefineNode define in node.List)
            {
                Found(define);
                if (Stop)
                {
                    break;
                }
            }
        }

        protected override void VisitFieldReference(FieldReferenceNode node)
        {
        }

        protected override void VisitFunction(FunctionNode node)
        {
            foreach (ExpressionNode parameter in node.Parameters)
            {
                Found(parameter);
                if (Stop)
                {
                    break;
                }
            }
        }

        protected override void VisitIsNull(IsNullNode node)
        {
            InternalVisitUnaryOperationNode(node);
        }

        protected override void VisitIsNotNull(IsNotNullNode node)
        {
            InternalVisitUnaryOperationNode(node);
        }

        protected override void VisitNot(NotNode node)
        {
            InternalVisitUnaryOperationNode(node);
        }

        protected override void VisitNumericBinaryOperation(NumericBinaryOperationNode node)
        {
            InternalVisitBinaryOperationNode(node);
        }

        protected override void VisitNumericUnaryOperation(NumericUnaryOperationNode node)
        {
            InternalVisitUnaryOperationNode(node);
        }

        protected override void VisitProjection(ProjectionNode node)
        {
            foreach (ExpressionNode field in node.FieldList)
            {
                Found(field);
                if (Stop)
                {
                    break;
                }
            }
        }

        protected override void VisitComparisonNode(ComparisonNode node)
        {
            InternalVisitBinaryOperationNode(node);
        }

        protected override void VisitScalarSubQuery(ScalarSubQueryNode node)
        {
            Found(node.QueryTableExpression);
        }

        protected override void VisitSortSpecification(SortSpecificationNode node)
        {
            Found(node.SortKey);
        }

        protected override void VisitStringConcat(StringConcatNode node)
        {
            InternalVisitBinaryOperationNode(node);
        }

        protected override void VisitSummarization(SummarizationNode node)
        {
            // Children are reported in the order defines, projection, search condition, sort list,
            // then the post-summarization condition.
            InternalVisitBaseTableExpression(node);
            Found(node.PostSummarizationCondition);
        }

        protected override void VisitTable(TableNode node)
        {
            InternalVisitBaseTableExpression(node);
        }

        private void InternalVisitBaseTableExpression(BaseTableNode node)
        {
            Found(node.DefinesList);
            Found(node.Projection);
            Found(node.SearchCondition);
            Found(node.SortSpecificationList);
        }

        protected override void VisitSortSpecificationList(SortSpecificationListNode node)
        {
            foreach (SortSpecificationNode sortSpec in node.SortSpecificationList)
            {
                if (Stop)
                {
                    break;
                }
                Found(sortSpec);
            }
        }

        protected override void VisitTableSubQuery(TableSubQueryNode node)
        {
            Found(node.QueryTableExpression);
        }

        protected override void VisitValueInList(ValueInListNode node)
        {
            Found(node.Operand);
            if (node.Values != null)
            {
                // Only entries that are QueryNode instances are reported, and plain values are
                // skipped. When Values is null, the table subquery is visited instead.
                for (var i = 0; i < node.Values.Count && !Stop; i++)
                {
                    object value = node.Values[i];
                    if (value is QueryNode)
                    {
                        Found((QueryNode)value);
                    }
                }
            }
            else
            {
                Found(node.TableSubQuery);
            }
        }

        private void InternalVisitUnaryOperationNode(UnaryOperationNode node)
        {
            Found(node.Operand);
        }

        private void InternalVisitBinaryOperationNode(BinaryOperationNode node)
        {
            Found(node.LeftOperand);
            Found(node.RightOperand);
        }

        /// <summary>
        /// A false result sets Stop and the node's children are skipped. Otherwise the node is
        /// pushed so its children see it as their last ancestor, and popped afterwards so its
        /// siblings get the same path it had.
        /// </summary>
        private void Found(QueryNode node)
        {
            if (Stop)
            {
                return;
            }
            UpdatedPathForCallback();
            Stop = !Callback(pathForCallback, node);
            if (Stop)
            {
                return;
            }
            path.Add(node);
            Visit(node);
            path.RemoveAt(path.Count - 1);
        }

        private void UpdatedPathForCallback()
        {
            pathForCallback.Clear();
            for (var i = 0; i < path.Count; i++)
            {
                pathForCallback.Add(path[i]);
            }
        }

        protected override void VisitPostAggregationExpression(PostAggregationExpressionNode node)
        {
            Found(node.Expression);
        }
    }
}
