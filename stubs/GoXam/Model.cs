// Compile-only stand-in for the outside diagram library's models (Northwoods.GoXam.Model: graph and tree models
// and their node and link data): the members 009's and 032's code set or call. The node data are plain
// property holders.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;

namespace Northwoods.GoXam.Model
{
    public interface IDiagramModel
    {
        void StartTransaction(string name);
        void CommitTransaction(string name);
    }

    public class GraphModelNodeData<TKey>
    {
        public TKey Key { get; set; }
        public string Text { get; set; }
        public string Category { get; set; }
        public Point Location { get; set; }
        public IList<TKey> FromKeys { get; set; } = new ObservableCollection<TKey>();
        public IList<TKey> ToKeys { get; set; } = new ObservableCollection<TKey>();
        public bool IsSubGraph { get; set; }
        public bool IsSubGraphExpanded { get; set; }
        public TKey SubGraphKey { get; set; }
    }

    public class TreeModelNodeData<TKey>
    {
        public TKey Key { get; set; }
        public string Text { get; set; }
        public string Category { get; set; }
        public Point Location { get; set; }
        public IList<TKey> ChildKeys { get; set; } = new ObservableCollection<TKey>();
    }

    public class GraphLinksModelNodeData<TKey>
    {
        public TKey Key { get; set; }
        public string Text { get; set; }
        public string Category { get; set; }
        public Point Location { get; set; }
        protected void RaisePropertyChanged(string propertyName, object oldValue, object newValue) { }
    }

    public class GraphLinksModelLinkData<TNodeKey, TPortKey>
    {
        public TNodeKey From { get; set; }
        public TNodeKey To { get; set; }
        public string Category { get; set; }
        public string Text { get; set; }
    }

    public class GraphModel<TNodeData, TNodeKey> : IDiagramModel
    {
        public void StartTransaction(string name) { }
        public void CommitTransaction(string name) { }
        public System.Collections.IEnumerable NodesSource { get; set; }
        public bool Modifiable { get; set; }
        public string NodeKeyPath { get; set; }
        public string ToNodesPath { get; set; }
        public void AddNode(TNodeData nodeData) { }
        public void AddToNodeKey(TNodeData nodeData, TNodeKey key) { }
        public TNodeData FindNodeByKey(TNodeKey key) => default;
    }

    public class TreeModel<TNodeData, TNodeKey> : IDiagramModel
    {
        public void StartTransaction(string name) { }
        public void CommitTransaction(string name) { }
        public System.Collections.IEnumerable NodesSource { get; set; }
    }
}
