/*
 * Defines the immutable tree contract. Each subclass rebuilds itself around a replaced child or
 * rewritten defines, and the base methods walk an ancestor path upward so that every ancestor is
 * copied. QueryByReplacing takes the path DFSVisitor reports, root first.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Core.Query
{
    /// <summary>
    /// Immutable object.  Any modification to a {@code QueryNode} creates a new node and
    /// new copies of all nodes linking to it.
    /// </summary>
    public abstract class QueryNode
    {
        public BaseTableNode QueryByReplacing(QueryNode newNode, List<object> parentsPath)
        {
            int defineNodeIndex = FindDefineNode(parentsPath);
            if (defineNodeIndex >= 0)
            { // replacing a #define { exp }
                // The path must start at the BaseTableNode that owns the define, and the deepest
                // define on the path is the one used. The old define is read here, before the
                // rebuild below overwrites its slot in parentsPath.
                BaseTableNode definesOwnerNode = (BaseTableNode)parentsPath[0];
                DefineNode oldDefineNode = (DefineNode)parentsPath[defineNodeIndex];
                var parentNewNode = (DefineNode)QueryNodeByReplacing(newNode, parentsPath, defineNodeIndex);
                List<DefineNode> defines = definesOwnerNode.DefinesList.DefineNodeListByReplacingDefineNode(definesOwnerNode.DefinesList.List.IndexOf(oldDefineNode), parentNewNode);
                // Routing the change through the defines lists rebuilds all of the owner's parts,
                // not only the nodes on the path.
                return (BaseTableNode)definesOwnerNode.QueryNodeByReplacingDefines(definesOwnerNode.DefinesList.List, defines);
            }
            return (BaseTableNode)QueryNodeByReplacing(newNode, parentsPath, 0);
        }

        public QueryNode QueryNodeByReplacing(QueryNode newNode, List<object> parentsPath, int stopIndex)
        {
            var node = this;

            // Walks from the direct parent up to stopIndex and writes each rebuilt node back into
            // parentsPath, so the caller's list changes. For the path [table, projection], the
            // projection is rebuilt first, then the table around it.
            for (int i = parentsPath.Count - 1; i >= stopIndex; --i)
            {
                var parent = (QueryNode)parentsPath[i];
                newNode = parent.QueryNodeByReplacing(node, newNode);
                node = parent;
                parentsPath[i] = newNode;
            }
            return newNode;
        }

        private static int FindDefineNode(List<object> nodeList)
        {
            for (int i = nodeList.Count - 1; i >= 0; --i)
            {
                if (nodeList[i] is DefineNode)
                {
                    return i;
                }
            }
            return -1;
        }

        protected abstract QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode);
        protected internal abstract QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList);
    }
}
