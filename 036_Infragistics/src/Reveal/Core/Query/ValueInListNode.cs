/*
 * Tests an operand against either a list of values or a table subquery; the public constructors
 * set one of them and leave the other null. Replacement and define rewriting return new nodes and
 * pass the Values list through by reference.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    public class ValueInListNode : ExpressionNode
    {
        public ExpressionNode Operand { get; private set; }
        /// <summary>
        /// Entries may be plain values or QueryNode instances, and DFSVisitor reports only the
        /// latter.
        /// </summary>
        public List<object> Values { get; private set; }
        public  TableSubQueryNode TableSubQuery { get; private set; }

        public ValueInListNode(ExpressionNode operand, List<object> values)
            : this(operand, null, values)
        {
        }

        public ValueInListNode(ExpressionNode operand, TableSubQueryNode subQuery)
            : this(operand, subQuery, null)
        {
        }

        private ValueInListNode(ExpressionNode operand, TableSubQueryNode subQuery, List<object> values)
        { // this is private so that the setting of the two only one is limited and controlled
            Operand = operand;
            TableSubQuery = subQuery;
            Values = values;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // Only Operand and TableSubQuery can be replaced. Any other node, including a
            // QueryNode held in Values, reaches the exception.
            if (Operand == oldNode)
            {
                return new ValueInListNode((ExpressionNode)newNode, TableSubQuery, Values);
            }
            if (TableSubQuery == oldNode)
            {
                // The public constructor used here leaves Values null, which matches the subquery
                // form.
                return new ValueInListNode(Operand, (TableSubQueryNode)newNode);
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            var needsChange = false;
            var newOperand = (ExpressionNode)Operand.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
            needsChange = needsChange || newOperand != Operand;
            TableSubQueryNode newTableSubQuery = null;
            // With no subquery, newTableSubQuery stays null, so only the operand decides whether a
            // new node is made.
            if (TableSubQuery != null)
            {
                newTableSubQuery = (TableSubQueryNode)TableSubQuery.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
                needsChange = needsChange || newTableSubQuery != TableSubQuery;
            }

            if (!needsChange)
            {
                return this;
            }
            return new ValueInListNode(newOperand, newTableSubQuery, Values);

        }
    }
}
