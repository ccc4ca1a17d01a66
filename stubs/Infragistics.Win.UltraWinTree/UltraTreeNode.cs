// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNode and its collections (TreeNodesCollection,
// NodeEnumerator, SelectedNodesCollection, the node's images): a node with a key unique in its tree, a text,
// child nodes, cells, an expanded and a check state; each node is shown by a TreeNode of the UltraTree.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Runtime.Serialization;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNode
    {
        /// <summary>The TreeNode that shows this node; its Tag is this node.</summary>
        internal readonly TreeNode Shown;
        /// <summary>The collection that holds this node.</summary>
        internal TreeNodesCollection Owner;
        internal bool expanded, expandedOnce;
        private string key, text;
        private CheckState checkState;
        private Override nodeOverride;

        public UltraTreeNode()
        {
            Shown = new TreeNode { Tag = this };
            Nodes = new TreeNodesCollection(null, this);
            Cells = new TreeNodeCellsCollection(this);
            LeftImages = new NodeImagesCollection(this);
            RightImages = new NodeImagesCollection(this);
        }

        protected UltraTreeNode(SerializationInfo info, StreamingContext context) : this()
        {
        }

        /// <summary>The tree the node is in, or null.</summary>
        internal UltraTree Tree
        {
            get
            {
                var n = this;
                while (n.Owner?.ParentNode != null) n = n.Owner.ParentNode;
                return n.Owner?.Tree;
            }
        }

        internal void Changed() => Tree?.Dirty(this);

        public string Key
        {
            get => key;
            set
            {
                Tree?.ChangeKey(this, key, value);
                key = value;
            }
        }

        public string Text { get => text ?? ""; set { text = value; Changed(); } }
        public object Tag { get; set; }
        public TreeNodesCollection Nodes { get; }
        public TreeNodeCellsCollection Cells { get; }
        public NodeImagesCollection LeftImages { get; }
        public NodeImagesCollection RightImages { get; }
        public bool HasLeftImages => LeftImages.Count > 0;
        public AllowCellEdit AllowCellEdit { get; set; }
        public Override Override => nodeOverride ?? (nodeOverride = new Override { Changed = Changed });
        /// <summary>The node's own settings, or null when none were asked for.</summary>
        internal Override OwnOverride => nodeOverride;
        public UltraTreeNode Parent => Owner?.ParentNode;
        public int Level => Parent == null ? 0 : Parent.Level + 1;
        /// <summary>The node's place among its siblings, or -1 when it is in no collection.</summary>
        public int Index => Owner == null ? -1 : Owner.IndexOf(this);
        public bool HasNodes => Nodes.Count > 0;
        public UltraTreeColumnSet DataColumnSetResolved => Tree?.ColumnSettings.RootColumnSet;

        public bool Expanded
        {
            get => expanded;
            set
            {
                if (value == expanded) return;
                var tree = Tree;
                if (value && tree != null && !tree.RaiseBeforeExpand(this)) return;
                expanded = value;
                expandedOnce |= value;
                tree?.ShowExpanded(this);
            }
        }

        public void ExpandAll() => ExpandAll(ExpandAllType.OnlyNodesWithChildren);

        /// <summary>Expands the node and all below it; Always also expands (and so raises BeforeExpand for) nodes that have no children yet.</summary>
        public void ExpandAll(ExpandAllType type)
        {
            if (type == ExpandAllType.Always || HasNodes) Expanded = true;
            foreach (var child in Nodes.ToList()) child.ExpandAll(type);
        }

        public void CollapseAll()
        {
            Expanded = false;
            foreach (var child in Nodes.ToList()) child.CollapseAll();
        }

        public CheckState CheckedState { get => checkState; set => SetCheckedState(value, true, true); }

        /// <summary>Sets the check state and raises AfterCheck; a Synchronized node passes it on to its children and sums it up in its parents.</summary>
        private void SetCheckedState(CheckState value, bool down, bool up)
        {
            if (value == checkState) return;
            checkState = value;
            var tree = Tree;
            if (tree == null)
            {
                Shown.Checked = value == CheckState.Checked;
                return;
            }
            tree.updating++;
            try { Shown.Checked = value == CheckState.Checked; }
            finally { tree.updating--; }
            tree.RaiseAfterCheck(new NodeEventArgs(this));
            if (tree.EffectiveNodeStyle(this) != NodeStyle.Synchronized) return;
            if (down && value != CheckState.Indeterminate)
                foreach (var child in Nodes.ToList()) child.SetCheckedState(value, true, false);
            var parent = Parent;
            if (up && parent != null)
            {
                var states = parent.Nodes.Select(n => n.CheckedState).Distinct().ToList();
                parent.SetCheckedState(states.Count == 1 ? states[0] : CheckState.Indeterminate, false, true);
            }
        }

        public bool Selected
        {
            get => Tree?.SelectedNode == Shown;
            set
            {
                var tree = Tree;
                if (tree == null) return;
                if (value) tree.SelectedNode = Shown;
                else if (tree.SelectedNode == Shown) tree.SelectedNode = null;
            }
        }

        /// <summary>The next node down the tree as shown: the first child of an expanded node, else the next sibling of it or of a parent.</summary>
        public UltraTreeNode NextVisibleNode
        {
            get
            {
                if (expanded && HasNodes) return Nodes[0];
                for (var n = this; n != null; n = n.Parent)
                {
                    int i = n.Owner == null ? -1 : n.Owner.IndexOf(n);
                    if (i >= 0 && i + 1 < n.Owner.Count) return n.Owner[i + 1];
                }
                return null;
            }
        }

        public UltraTreeNode PrevVisibleNode
        {
            get
            {
                int i = Owner == null ? -1 : Owner.IndexOf(this);
                if (i <= 0) return Parent;
                var n = Owner[i - 1];
                while (n.expanded && n.HasNodes) n = n.Nodes[n.Nodes.Count - 1];
                return n;
            }
        }

        /// <summary>True when every parent is expanded.</summary>
        internal bool IsShownInView()
        {
            for (var p = Parent; p != null; p = p.Parent) if (!p.expanded) return false;
            return true;
        }

        /// <summary>Moves the node: Previous/Next before/after the given node (before or after itself leaves it where it is), Last to the end of the given node's children.</summary>
        public void Reposition(UltraTreeNode node, NodePosition position)
        {
            var from = Owner;
            if (from == null) return;
            int oldIndex = from.IndexOf(this);
            for (var p = node; p != null; p = p.Parent)
                if (p == this && !(p == node && position != NodePosition.Last)) throw new InvalidOperationException("A node can't be moved under itself.");
            TreeNodesCollection to;
            int index;
            bool selected = Selected;
            from.Unlink(this);
            if (position == NodePosition.Last)
            {
                to = node.Nodes;
                index = to.Count;
            }
            else if (node == this)
            {
                to = from;
                index = oldIndex;
            }
            else
            {
                to = node.Owner;
                index = to.IndexOf(node) + (position == NodePosition.Next ? 1 : 0);
            }
            to.Link(index, this);
            if (selected) Selected = true;
        }

        public void Remove() => Owner?.Remove(this);

        public void BringIntoView() => Shown.EnsureVisible();
        public void BringCellIntoView(UltraTreeNodeColumn column) => BringIntoView();
        public void ActivateCell(UltraTreeNodeColumn column) => Cells[column].Activate();
        public void BeginCellEdit(UltraTreeNodeColumn column) => Cells[column].BeginEdit();
        public void EndCellEdit(bool cancelEdit) => Tree?.EndEdit(this, cancelEdit);
    }

    /// <summary>A node's images: Image or Icon objects, or keys/indexes into the tree's ImageList.</summary>
    public class NodeImagesCollection : Collection<object>
    {
        private readonly UltraTreeNode node;

        internal NodeImagesCollection(UltraTreeNode node)
        {
            this.node = node;
        }

        protected override void InsertItem(int index, object item)
        {
            base.InsertItem(index, item);
            node.Changed();
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            node.Changed();
        }
    }

    public class TreeNodesCollection : IEnumerable<UltraTreeNode>
    {
        private readonly List<UltraTreeNode> list = new List<UltraTreeNode>();
        private readonly UltraTree tree;

        internal TreeNodesCollection(UltraTree tree, UltraTreeNode parentNode)
        {
            this.tree = tree;
            ParentNode = parentNode;
        }

        internal UltraTreeNode ParentNode { get; }
        internal UltraTree Tree => tree ?? ParentNode.Tree;
        private TreeNodeCollection ShownNodes => ParentNode?.Shown.Nodes ?? tree.ShownNodes;

        public int Count => list.Count;
        public UltraTreeNode this[int index] => list[index];

        public UltraTreeNode Add(UltraTreeNode node)
        {
            Tree?.Register(node);
            Link(list.Count, node);
            return node;
        }

        public void Clear()
        {
            var t = Tree;
            foreach (var n in list)
            {
                n.Owner = null;
                t?.Unregister(n);
            }
            list.Clear();
            ShownNodes.Clear();
            ParentNode?.Changed();
        }

        internal void Remove(UltraTreeNode node)
        {
            var t = Tree;
            if (!list.Contains(node)) return;
            Unlink(node);
            t?.Unregister(node);
        }

        internal int IndexOf(UltraTreeNode node) => list.IndexOf(node);

        /// <summary>Puts the node (whose keys are already in the tree) at the index and shows it there.</summary>
        internal void Link(int index, UltraTreeNode node)
        {
            if (list.Count == 0) ShownNodes.Clear(); // drops the expansion indicator of a node without children
            node.Owner = this;
            list.Insert(index, node);
            ShownNodes.Insert(index, node.Shown);
            var t = Tree;
            if (t == null) return;
            t.Attached(node);
            if (ParentNode != null)
            {
                if (ParentNode.expanded) t.ShowExpanded(ParentNode);
                t.Dirty(ParentNode);
            }
        }

        /// <summary>Takes the node out without touching the tree's keys.</summary>
        internal void Unlink(UltraTreeNode node)
        {
            list.Remove(node);
            node.Shown.Remove();
            node.Owner = null;
            ParentNode?.Changed();
        }

        public NodeEnumerator GetEnumerator() => new NodeEnumerator(list.ToList());
        IEnumerator<UltraTreeNode> IEnumerable<UltraTreeNode>.GetEnumerator() => GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class NodeEnumerator : IEnumerator<UltraTreeNode>
    {
        private readonly List<UltraTreeNode> items;
        private int index = -1;

        internal NodeEnumerator(List<UltraTreeNode> items)
        {
            this.items = items;
        }

        public UltraTreeNode Current => items[index];
        object IEnumerator.Current => Current;
        public bool MoveNext() => ++index < items.Count;
        public void Reset() => index = -1;
        public void Dispose() { }
    }

    /// <summary>The selected nodes (the tree selects one node at a time); it is also what a selection drag carries.</summary>
    public class SelectedNodesCollection : IEnumerable<UltraTreeNode>
    {
        private readonly List<UltraTreeNode> list;

        internal SelectedNodesCollection(IEnumerable<UltraTreeNode> nodes)
        {
            list = nodes.ToList();
        }

        public int Count => list.Count;
        public UltraTreeNode this[int index] => list[index];
        public IEnumerator<UltraTreeNode> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
