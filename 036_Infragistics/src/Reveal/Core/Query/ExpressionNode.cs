/*
 * Base type for nodes that yield a value, with helpers that build a new mutable list of one, two
 * or three nodes, for example as AndOperationNode operands.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    public abstract class ExpressionNode : QueryNode
    {
        public static List<ExpressionNode> NodeList(ExpressionNode n1)
        {
            return new List<ExpressionNode> { n1 };
        }

        public static List<ExpressionNode> NodeList(ExpressionNode n1, ExpressionNode n2)
        {
            return new List<ExpressionNode> { n1, n2 };
        }

        public static List<ExpressionNode> NodeList(ExpressionNode n1, ExpressionNode n2, ExpressionNode n3)
        {
            return new List<ExpressionNode> { n1, n2, n3 };
        }
    }
}
