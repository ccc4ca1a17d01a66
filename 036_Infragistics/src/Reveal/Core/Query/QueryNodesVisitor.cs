/*
 * Base class for walkers over the query node tree. Visit checks a node's runtime type and passes
 * it to the matching abstract hook, which every subclass must implement. The protected Stop flag
 * lets a subclass halt the walk: once it is set, every later Visit call returns immediately
 * without dispatching. The table node given at construction is kept for subclasses to read while
 * they visit.
 */
using Infragistics.Reveal.E2Adapter;

namespace Infragistics.Reveal.Core.Query
{
    public abstract class QueryNodesVisitor
    {
        /// <summary>
        /// Set only at construction; the private setter means the walk itself can't replace it.
        /// </summary>
        public BaseTableNode TableExpressionNode { get; private set; }

        /// <summary>
        /// Nothing here ever resets this flag, so once a subclass sets it, the visitor ignores
        /// every later node until the subclass clears it.
        /// </summary>
        protected bool Stop { get; set; }

        protected QueryNodesVisitor(BaseTableNode tableExpressionNode)
        {
            this.TableExpressionNode = tableExpressionNode;
        }

        /// <summary>
        /// A helper for subclass hooks that don't support a node kind; it throws a plain Exception
        /// with a fixed message.
        /// </summary>
        protected void ThrowNotImplementedException()
        {
            throw new System.Exception("Not implemented");
        }

        /// <summary>
        /// Type tests run from top to bottom and the first match wins. If one listed node type
        /// derives from another, its branch must stay above the base type's branch, or the node
        /// would be sent to the base type's hook.
        /// </summary>
        public void Visit(QueryNode node)
        {
            // This is checked before any type test, so a stopped visitor returns quietly even for
            // null or unknown nodes.
            if (Stop)
            {
                return;
            }
            else if (node is FieldReferenceNode)
            {
                this.VisitFieldReference((FieldReferenceNode)node);
            }
            else if (node is ConstantNode)
            {
                this.VisitConstant((ConstantNode)node);
            }
            else if (node is FunctionNode)
            {
                this.VisitFunction((FunctionNode)node);
            }
            else if (node is ProjectionNode)
            {
                this.VisitProjection((ProjectionNode)node);
            }
            else if (node is SortSpecificationListNode)
            {
                this.VisitSortSpecificationList((SortSpecificationListNode)node);
            }
            else if (node is ValueInListNode)
            {
                this.VisitValueInList((ValueInListNode)node);
            }
            else if (node is IsNotNullNode)
            {
                this.VisitIsNotNull((IsNotNullNode)node);
            }
            else if (node is IsNullNode)
            {
                this.VisitIsNull((IsNullNode)node);
            }
            else if (node is SortSpecificationNode)
            {
                this.VisitSortSpecification((SortSpecificationNode)node);
            }
            else if (node is TableNode)
            {
                this.VisitTable((TableNode)node);
            }
            else if (node is AndOperationNode)
            {
                this.VisitAndOperation((AndOperationNode)node);
            }
            else if (node is ComparisonNode)
            {
                this.VisitComparisonNode((ComparisonNode)node);
            }
            else if (node is NumericBinaryOperationNode)
            {
                this.VisitNumericBinaryOperation((NumericBinaryOperationNode)node);
            }
            else if (node is NumericUnaryOperationNode)
            {
                this.VisitNumericUnaryOperation((NumericUnaryOperationNode)node);
            }
            else if (node is StringConcatNode)
            {
                this.VisitStringConcat((StringConcatNode)node);
            }
            else if (node is NotNode)
            {
                this.VisitNot((NotNode)node);
            }
            else if (node is DefinesListNode)
            {
                this.VisitDefinesList((DefinesListNode)node);
            }
            else if (node is DefineNode)
            {
                this.VisitDefine((DefineNode)node);
            }
            else if (node is DefineReferenceNode)
            {
                this.VisitDefineReference((DefineReferenceNode)node);
            }
            else if (node is SummarizationNode)
            {
                this.VisitSummarization((SummarizationNode)node);
            }
            else if (node is AggregatedValueNode)
            {
                this.VisitAggregatedValue((AggregatedValueNode)node);
            }
            else if (node is ScalarSubQueryNode)
            {
                this.VisitScalarSubQuery((ScalarSubQueryNode)node);
            }
            else if (node is TableSubQueryNode)
            {
                this.VisitTableSubQuery((TableSubQueryNode)node);
            }
            else if (node is DateTruncNode)
            {
                this.VisitDateTrunc((DateTruncNode)node);
            }
            else if (node is PostAggregationExpressionNode)
            {
                this.VisitPostAggregationExpression((PostAggregationExpressionNode)node);
            }
            else
            {
                // Any type not listed above, including null, ends up here; the message appends the
                // node's string form with no separator.
                throw new System.Exception("Unknown node type" + node);
            }
        }

        /// <summary>
        /// Each hook below receives the node already cast to its type, and Visit calls exactly one
        /// hook per node unless Stop is set.
        /// </summary>
        protected abstract void VisitPostAggregationExpression(PostAggregationExpressionNode node);

        protected abstract void VisitDefineReference(DefineReferenceNode node);
        protected abstract void VisitDefine(DefineNode node);
        protected abstract void VisitDefinesList(DefinesListNode node);
        protected abstract void VisitNot(NotNode node);
        protected abstract void VisitStringConcat(StringConcatNode node);
        protected abstract void VisitNumericUnaryOperation(NumericUnaryOperationNode node);
        protected abstract void VisitNumericBinaryOperation(NumericBinaryOperationNode node);
        protected abstract void VisitAndOperation(AndOperationNode node);
        protected abstract void VisitTable(TableNode node);
        protected abstract void VisitFunction(FunctionNode node);
        protected abstract void VisitConstant(ConstantNode node);
        protected abstract void VisitFieldReference(FieldReferenceNode node);
        protected abstract void VisitComparisonNode(ComparisonNode node);
        protected abstract void VisitProjection(ProjectionNode node);
        protected abstract void VisitValueInList(ValueInListNode node);
        protected abstract void VisitIsNull(IsNullNode node);
        protected abstract void VisitIsNotNull(IsNotNullNode node);
        protected abstract void VisitSortSpecification(SortSpecificationNode node);
        protected abstract void VisitSortSpecificationList(SortSpecificationListNode node);
        protected abstract void VisitAggregatedValue(AggregatedValueNode node);
        protected abstract void VisitSummarization(SummarizationNode node);
        protected abstract void VisitDateTrunc(DateTruncNode node);
        protected abstract void VisitTableSubQuery(TableSubQueryNode node);
        protected abstract void VisitScalarSubQuery(ScalarSubQueryNode node);
    }
}
