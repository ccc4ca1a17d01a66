using System;
using System.Collections.ObjectModel;
using CydaLin.LogicOnly.Common;
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using Northwoods.GoXam.Model;

namespace Graphs.DataLayer
{
    /// <summary>
    /// Turns the tree that GenericDiagramBuilder fills under a root node into a GoXam graph model.
    /// </summary>
    public class BmsGenericNodeConverterToGoXamDiagram
    {
        /// <summary>
        /// One node per descendant of the root (the root itself is not drawn), linked to its
        /// parent; node values are copied by name, and a node type this part does not know becomes
        /// Undefined. The builder must have run with populateChildren.
        /// </summary>
        public GraphModel<TorsatraGraphModelNodeData, int> CreateGoXamGraphModelFromParentBmsGenericNode(TorsatraGenericNode rootNode)
        {
            var nodes = new ObservableCollection<TorsatraGraphModelNodeData>();
            AddChildren(rootNode, null, nodes);
            return new GraphModel<TorsatraGraphModelNodeData, int> { NodeKeyPath = "Key", ToNodesPath = "ToKeys", NodesSource = nodes };
        }

        private static void AddChildren(TorsatraGenericNode node, TorsatraGraphModelNodeData nodeData, ObservableCollection<TorsatraGraphModelNodeData> nodes)
        {
            foreach (var child in node.Children)
            {
                var childData = new TorsatraGraphModelNodeData();
                foreach (var property in typeof(ITorsatraGenericNode).GetProperties())
                {
                    if (property.Name != nameof(ITorsatraGenericNode.NodeType))
                        property.SetValue(childData, typeof(TorsatraGenericNode).GetProperty(property.Name).GetValue(child));
                }
                childData.NodeType = Enum.TryParse(child.NodeType.ToString(), out NodeType nodeType) ? nodeType : NodeType.Undefined;
                // Links the builder made to nodes drawn elsewhere (an out transaction fed by several in transactions).
                foreach (var toKey in child.ToKeys) childData.ToKeys.Add(toKey);
                nodeData?.ToKeys.Add(childData.Key);
                nodes.Add(childData);
                AddChildren(child, childData, nodes);
            }
        }
    }
}
