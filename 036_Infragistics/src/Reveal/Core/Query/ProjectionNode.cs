/*
 * Holds the list of expressions a table query selects. Replacing one field or rewriting defines
 * produces a new node with a copied list, leaving this node and its list untouched.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    public class ProjectionNode : QueryNode
    {
        public List<ExpressionNode> FieldList { get; private set; }

        public ProjectionNode(List<ExpressionNode> fieldList)
        {
            FieldList = fieldList;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            for (int i = 0; i < FieldList.Count; i++)
            {
                // Only the first field that is the same instance as oldNode is swapped, at the
                // same index, so column order is kept. Fields [a, b] with b replaced by c give [a,
                // c].
                if (FieldList[i] == oldNode)
                {
                    var newFieldList = new List<ExpressionNode>();
                    newFieldList.AddRange(FieldList);
                    newFieldList.RemoveAt(i);
                    newFieldList.Insert(i, (ExpressionNode)newNode);
                    return new ProjectionNode(newFieldList);
                }
            }
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            var needsChange = false;
            var newFieldList = new List<ExpressionNode>();

            for (var i = 0; i < FieldList.Count; i++)
            {
                var oldExpressionNode = FieldList[i];
                var newField = (ExpressionNode)oldExpressionNode.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
                newFieldList.Add(newField);
                if (newField != oldExpressionNode)
                {
                    needsChange = true;
                }
            }

            // Every field is rewritten and added in order, but the new list is used only if some
            // field came back as a new instance.
            if (!needsChange)
            {
                return this;
            }

            return new ProjectionNode(newFieldList);
        }
    }
}
