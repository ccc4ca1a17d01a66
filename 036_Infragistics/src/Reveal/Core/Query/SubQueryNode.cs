/*
 * Base for expressions that embed a whole table query, held in QueryTableExpression.
 */
namespace Infragistics.Reveal.Core.Query
{
    public abstract class SubQueryNode : ExpressionNode
    {
        public BaseTableNode QueryTableExpression { get; private set; }

        public SubQueryNode(BaseTableNode node)
        {
            QueryTableExpression = node;
        }
    }
}
