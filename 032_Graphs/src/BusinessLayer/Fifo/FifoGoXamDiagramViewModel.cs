using System.Collections.ObjectModel;
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using Northwoods.GoXam.Model;

namespace Graphs.BusinessLayer.Fifo
{
    /// <summary>
    /// The models behind UcGoXamFifo and its two samples.
    /// </summary>
    public class FifoGoXamDiagramViewModel
    {
        public GraphModel<TorsatraGraphModelNodeData, int> GraphModel { get; set; } = new GraphModel<TorsatraGraphModelNodeData, int> { NodeKeyPath = "Key", ToNodesPath = "ToKeys" };

        public TreeModel<TorsatraTreeModelNodeData, string> TreeModel { get; set; } = new TreeModel<TorsatraTreeModelNodeData, string>();

        /// <summary>
        /// In transactions 100, 101, 103 and 104 and out transaction 102, which 100 and 103 feed.
        /// </summary>
        public void CreateTestGraph()
        {
            var graph = new TorsatraFifoGraph();
            foreach (var key in new[] { 100, 101, 102, 103, 104 })
            {
                graph.Nodes.Add(new TorsatraGraphModelNodeData { Key = key, Text = key.ToString(), NodeType = key == 102 ? NodeType.OutTransaction : NodeType.InTransaction });
            }
            graph.Nodes[0].ToKeys.Add(102);
            graph.Nodes[3].ToKeys.Add(102);
            GraphModel = new GraphModel<TorsatraGraphModelNodeData, int> { NodeKeyPath = "Key", ToNodesPath = "ToKeys", NodesSource = graph.Nodes };
        }

        /// <summary>
        /// A part with in transactions 100, 101 and 103 under it.
        /// </summary>
        public void CreateTestTree()
        {
            var part = new TorsatraTreeModelNodeData(1, "Part", NodeType.Part);
            var nodes = new ObservableCollection<TorsatraTreeModelNodeData> { part };
            foreach (var key in new[] { 100, 101, 103 })
            {
                var inTransaction = new TorsatraTreeModelNodeData(key, key.ToString(), NodeType.InTransaction);
                part.ChildKeys.Add(inTransaction.Key);
                nodes.Add(inTransaction);
            }
            TreeModel = new TreeModel<TorsatraTreeModelNodeData, string> { NodesSource = nodes };
        }
    }
}
