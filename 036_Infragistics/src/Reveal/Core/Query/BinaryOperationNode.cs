/*
 * Base for expressions with a left and a right operand. DFSVisitor reports the left one before the
 * right one.
 */
namespace Infragistics.Reveal.Core.Query
{
    public abstract class BinaryOperationNode : ExpressionNode
    {
        public ExpressionNode LeftOperand { get; private set; }
        public ExpressionNode RightOperand { get; private set; }

        public BinaryOperationNode(ExpressionNode leftOperand, ExpressionNode rightOperand)
        {
            LeftOperand = leftOperand;
            RightOperand = rightOperand;
        }
    }
}
