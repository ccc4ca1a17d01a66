// Stand-in for Infragistics.Win.UltraWinTree.UltraTree (with its Override settings, UIElement and events): a
// TreeView that shows UltraTreeNodes with their text, image, check box and expanded state, or, when the view
// style is not Standard, the values of the visible columns side by side (through a formatted-text editor without
// the markup, bold parts in bold); it raises the tree's events
// (BeforeExpand, AfterActivate, AfterCheck, AfterCellActivate, cell edit, DataError, SelectionDragStart),
// edits a cell in a text box, and saves/loads its nodes as XML.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml.Linq;
using Infragistics.Win.FormattedLinkLabel;

namespace Infragistics.Win.UltraWinTree
{
    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(UltraTreeNode node) { TreeNode = node; }
        public UltraTreeNode TreeNode { get; }
    }

    public class CancelableNodeEventArgs : CancelEventArgs
    {
        public CancelableNodeEventArgs(UltraTreeNode node) { TreeNode = node; }
        public UltraTreeNode TreeNode { get; }
    }

    public class AfterCellEnterEditModeEventArgs : EventArgs
    {
        public AfterCellEnterEditModeEventArgs(UltraTreeNodeCell cell) { Cell = cell; }
        public UltraTreeNodeCell Cell { get; }
    }

    public class AfterCellExitEditModeEventArgs : EventArgs
    {
        public AfterCellExitEditModeEventArgs(UltraTreeNodeCell cell) { Cell = cell; }
        public UltraTreeNodeCell Cell { get; }
        public UltraTreeNode Node => Cell.Node;
    }

    /// <summary>Raised for a moved column; the columns can't be moved here, so it is never raised.</summary>
    public class AfterColumnMovedEventArgs : EventArgs
    {
    }

    public class DataErrorEventArgs : EventArgs
    {
        internal DataErrorEventArgs(UltraTreeNodeCell cell, string message) { Cell = cell; Message = message; }
        internal UltraTreeNodeCell Cell { get; }
        internal string Message { get; }
        public bool DisplayMessageBox { get; set; } = true;
    }

    /// <summary>Settings for the whole tree (on UltraTree.Override) or one node (on UltraTreeNode.Override).</summary>
    public class Override
    {
        internal Action Changed;
        private NodeStyle nodeStyle;
        private ShowExpansionIndicator showExpansionIndicator;
        private Appearance nodeAppearance;
        private int itemHeight;

        public NodeStyle NodeStyle { get => nodeStyle; set { nodeStyle = value; Changed?.Invoke(); } }
        public ShowExpansionIndicator ShowExpansionIndicator { get => showExpansionIndicator; set { showExpansionIndicator = value; Changed?.Invoke(); } }
        public Appearance NodeAppearance { get => nodeAppearance ?? (nodeAppearance = new Appearance()); set { nodeAppearance = value; Changed?.Invoke(); } }
        internal Appearance OwnNodeAppearance => nodeAppearance;
        public bool HasNodeAppearance => nodeAppearance != null;
        public int ItemHeight { get => itemHeight; set { itemHeight = value; Changed?.Invoke(); } }
        public Appearance ActiveNodeAppearance { get; set; } = new Appearance();
        public Appearance SelectedNodeAppearance { get; set; } = new Appearance();
        public Appearance HotTrackingNodeAppearance { get; set; } = new Appearance();
        public DefaultableBoolean HotTracking { get; set; }
        public DefaultableBoolean AllowCopy { get; set; }
        public DefaultableBoolean AllowCut { get; set; }
        public DefaultableBoolean AllowDelete { get; set; }
        public DefaultableBoolean AllowPaste { get; set; }
        public DefaultableBoolean ShowColumns { get; set; }
        public DefaultableBoolean ReserveCheckBoxSpace { get; set; }
        public UIElementBorderStyle BorderStyleNode { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public object EditorComponent { get; set; }
        public SelectType SelectionType { get; set; }
        public SortType Sort { get; set; }
        public Size ImageSize { get; set; }
        public NodeDoubleClickAction NodeDoubleClickAction { get; set; }
        public AllowAutoDragExpand AllowAutoDragExpand { get; set; }

        public void ResetAppearances()
        {
            nodeAppearance = null;
            ActiveNodeAppearance = new Appearance();
            SelectedNodeAppearance = new Appearance();
            HotTrackingNodeAppearance = new Appearance();
            Changed?.Invoke();
        }
    }

    public class UltraTree : TreeView, ISupportInitialize
    {
        private readonly Dictionary<string, UltraTreeNode> keys = new Dictionary<string, UltraTreeNode>(StringComparer.OrdinalIgnoreCase);
        private readonly ImageList slots = new ImageList(); // one blank image: each node gets the room its image is drawn in
        private readonly Dictionary<object, Image> resolvedImages = new Dictionary<object, Image>();
        private readonly Dictionary<Font, Font> boldFonts = new Dictionary<Font, Font>();
        private readonly HashSet<UltraTreeNode> dirty = new HashSet<UltraTreeNode>();
        private bool allDirty, flushQueued;
        private Override treeOverride;
        private ViewStyle viewStyle;
        private List<UltraTreeNodeColumn> shownColumns;
        private ImageList imageList;
        private UIElementBorderStyle borderStyle;
        private UltraTreeNodeCell activeCell, editingCell;
        private TextBox editor;
        /// <summary>Above 0 while the tree itself changes its TreeNodes: the TreeView's events are not passed on.</summary>
        internal int updating;

        public UltraTree()
        {
            Nodes = new TreeNodesCollection(this, null);
            DrawMode = TreeViewDrawMode.OwnerDrawText;
            HideSelection = false;
            slots.Images.Add(new Bitmap(16, 16));
            base.ImageList = slots;
            Override = new Override();
            ColumnSettings = new UltraTreeColumnSettings(this);
            UIElement = new TreeElement(this);
        }

        public new TreeNodesCollection Nodes { get; }
        internal TreeNodeCollection ShownNodes => base.Nodes;
        public UltraTreeColumnSettings ColumnSettings { get; }
        public UIElement UIElement { get; }

        public Override Override
        {
            get => treeOverride;
            set
            {
                treeOverride = value ?? new Override();
                treeOverride.Changed = ApplyOverride;
                ApplyOverride();
            }
        }

        public ViewStyle ViewStyle { get => viewStyle; set { viewStyle = value; ColumnsChanged(); } }

        /// <summary>The images that the nodes' LeftImages/RightImages name by key or index.</summary>
        public new ImageList ImageList { get => imageList; set { imageList = value; resolvedImages.Clear(); Invalidate(); } }

        public Size LeftImagesSize
        {
            get => slots.ImageSize;
            set
            {
                slots.ImageSize = value;
                if (slots.Images.Count == 0) slots.Images.Add(new Bitmap(value.Width, value.Height));
            }
        }

        public new UIElementBorderStyle BorderStyle
        {
            get => borderStyle;
            set
            {
                borderStyle = value;
                base.BorderStyle = value == UIElementBorderStyle.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
            }
        }

        public Color NodeConnectorColor { get => LineColor; set => LineColor = value; }
        public NodeConnectorStyle NodeConnectorStyle { get => ShowLines ? NodeConnectorStyle.Solid : NodeConnectorStyle.None; set => ShowLines = value != NodeConnectorStyle.None; }
        public UltraTreeDisplayStyle DisplayStyle { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public bool UseAppStyling { get; set; }
        public string SettingsKey { get; set; }
        public object DataSource { get; set; }
        public SaveSettingsFormat SaveSettingsFormat { get; set; }
        public Color ImageTransparentColor { get; set; }
        public Color ExpansionIndicatorColor { get; set; }
        public int ImagePadding { get; set; }
        public DefaultableBoolean IncludeCollapsedDescendantsOnRangeSelection { get; set; }

        public new event EventHandler<CancelableNodeEventArgs> BeforeExpand;
        public new event EventHandler<NodeEventArgs> AfterCheck;
        public event EventHandler<NodeEventArgs> AfterActivate;
        public event EventHandler AfterCellActivate;
        public event EventHandler<AfterCellEnterEditModeEventArgs> AfterCellEnterEditMode;
        public event EventHandler<AfterCellExitEditModeEventArgs> AfterCellExitEditMode;
        public event EventHandler<AfterColumnMovedEventArgs> AfterColumnMoved;
        public event EventHandler<DataErrorEventArgs> DataError;
        public event EventHandler SelectionDragStart;

        public void BeginInit() { }
        public void EndInit() { }

        // ---------------- nodes ----------------

        public UltraTreeNode ActiveNode { get => SelectedNode?.Tag as UltraTreeNode; set => SelectedNode = value?.Shown; }

        public SelectedNodesCollection SelectedNodes =>
            new SelectedNodesCollection(SelectedNode?.Tag is UltraTreeNode n ? new[] { n } : new UltraTreeNode[0]);

        public UltraTreeNode GetNodeByKey(string key) => key != null && keys.TryGetValue(key, out var n) ? n : null;

        /// <summary>The node on the row at the point (anywhere on the row).</summary>
        public UltraTreeNode GetNodeFromPoint(Point point) => NodeAtRow(point.Y);

        public new int GetNodeCount(bool includeSubTrees) => includeSubTrees ? AllNodes().Count() : Nodes.Count;

        public new void ExpandAll() => ExpandAll(ExpandAllType.OnlyNodesWithChildren);

        public void ExpandAll(ExpandAllType type)
        {
            BeginUpdate();
            try { foreach (var n in Nodes.ToList()) n.ExpandAll(type); }
            finally { EndUpdate(); }
        }

        public new void CollapseAll()
        {
            BeginUpdate();
            try { foreach (var n in Nodes.ToList()) n.CollapseAll(); }
            finally { EndUpdate(); }
        }

        /// <summary>Every node, each parent before its children.</summary>
        internal IEnumerable<UltraTreeNode> AllNodes()
        {
            var stack = new Stack<UltraTreeNode>(Nodes.Reverse());
            while (stack.Count > 0)
            {
                var n = stack.Pop();
                yield return n;
                for (int i = n.Nodes.Count - 1; i >= 0; i--) stack.Push(n.Nodes[i]);
            }
        }

        private static IEnumerable<UltraTreeNode> Subtree(UltraTreeNode node) =>
            new[] { node }.Concat(node.Nodes.SelectMany(Subtree));

        internal UltraTreeNode NodeAtRow(int y)
        {
            for (var t = TopNode; t != null; t = t.NextVisibleNode)
            {
                var b = t.Bounds;
                if (y < b.Top) break;
                if (y < b.Bottom) return t.Tag as UltraTreeNode;
            }
            return null;
        }

        /// <summary>Takes the keys of the node and its children; a key already in the tree is refused.</summary>
        internal void Register(UltraTreeNode node)
        {
            var named = Subtree(node).Where(n => !string.IsNullOrEmpty(n.Key)).ToList();
            foreach (var n in named)
                if (keys.TryGetValue(n.Key, out var other) && other != n) throw new ArgumentException("Key already exists, Key: " + n.Key);
            foreach (var n in named) keys[n.Key] = n;
        }

        internal void Unregister(UltraTreeNode node)
        {
            foreach (var n in Subtree(node))
                if (!string.IsNullOrEmpty(n.Key) && keys.TryGetValue(n.Key, out var other) && other == n) keys.Remove(n.Key);
        }

        internal void ChangeKey(UltraTreeNode node, string oldKey, string newKey)
        {
            if (!string.IsNullOrEmpty(newKey) && keys.TryGetValue(newKey, out var other) && other != node)
                throw new ArgumentException("Key already exists, Key: " + newKey);
            if (!string.IsNullOrEmpty(oldKey) && keys.TryGetValue(oldKey, out other) && other == node) keys.Remove(oldKey);
            if (!string.IsNullOrEmpty(newKey)) keys[newKey] = node;
        }

        /// <summary>A node (with its children) came into the tree: show it as it stands.</summary>
        internal void Attached(UltraTreeNode node)
        {
            foreach (var n in Subtree(node))
            {
                Dirty(n);
                if (n.expanded && n.Nodes.Count > 0) ShowExpanded(n);
            }
        }

        internal void ShowExpanded(UltraTreeNode node)
        {
            updating++;
            try
            {
                if (!node.expanded) node.Shown.Collapse(true);
                else
                {
                    if (node.Nodes.Count == 0) node.Shown.Nodes.Clear();
                    node.Shown.Expand();
                }
            }
            finally { updating--; }
            Dirty(node);
        }

        internal bool RaiseBeforeExpand(UltraTreeNode node)
        {
            var e = new CancelableNodeEventArgs(node);
            BeforeExpand?.Invoke(this, e);
            return !e.Cancel;
        }

        internal void RaiseAfterCheck(NodeEventArgs e) => AfterCheck?.Invoke(this, e);

        internal void RaiseDataError(DataErrorEventArgs e)
        {
            DataError?.Invoke(this, e);
            if (e.DisplayMessageBox) MessageBox.Show("Unable to update the data value: " + e.Message, "Data Error");
        }

        internal NodeStyle EffectiveNodeStyle(UltraTreeNode node)
        {
            var own = node.OwnOverride?.NodeStyle ?? NodeStyle.Default;
            return own != NodeStyle.Default ? own : Override.NodeStyle;
        }

        private bool NeedsExpansionIndicator(UltraTreeNode node)
        {
            var own = node.OwnOverride?.ShowExpansionIndicator ?? ShowExpansionIndicator.Default;
            var s = own != ShowExpansionIndicator.Default ? own : Override.ShowExpansionIndicator;
            return s == ShowExpansionIndicator.Always || (s == ShowExpansionIndicator.CheckOnExpand && !node.expandedOnce);
        }

        private void ApplyOverride()
        {
            var style = Override.NodeStyle;
            CheckBoxes = style == NodeStyle.CheckBox || style == NodeStyle.Synchronized;
            if (Override.ItemHeight > 0) ItemHeight = Override.ItemHeight;
            Dirty(null);
        }

        // ---------------- TreeView events passed on ----------------

        protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
        {
            base.OnBeforeExpand(e);
            if (updating > 0 || !(e.Node.Tag is UltraTreeNode node) || node.expanded) return;
            if (!RaiseBeforeExpand(node))
            {
                e.Cancel = true;
                return;
            }
            node.expanded = node.expandedOnce = true;
            if (node.Nodes.Count == 0)
            {
                updating++;
                e.Node.Nodes.Clear(); // the expansion indicator of a node that got no children
                updating--;
            }
        }

        protected override void OnAfterCollapse(TreeViewEventArgs e)
        {
            base.OnAfterCollapse(e);
            if (updating == 0 && e.Node.Tag is UltraTreeNode node) node.expanded = false;
        }

        protected override void OnAfterCheck(TreeViewEventArgs e)
        {
            base.OnAfterCheck(e);
            if (updating == 0 && e.Node.Tag is UltraTreeNode node) node.CheckedState = e.Node.Checked ? CheckState.Checked : CheckState.Unchecked;
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            if (e.Node?.Tag is UltraTreeNode node) AfterActivate?.Invoke(this, new NodeEventArgs(node));
        }

        protected override void OnItemDrag(ItemDragEventArgs e)
        {
            base.OnItemDrag(e);
            if (e.Item is TreeNode t && t.Tag is UltraTreeNode)
            {
                SelectedNode = t;
                SelectionDragStart?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>A left click anywhere on a node's row selects the node, and on a cell activates the cell.</summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            var node = NodeAtRow(e.Y);
            if (node != null && e.Button == MouseButtons.Left && e.X >= node.Shown.Bounds.Left)
            {
                SelectedNode = node.Shown;
                var cell = CellAt(node, e.X);
                if (cell != null && Override.CellClickAction == CellClickAction.ActivateCell) ActivateCell(cell);
            }
            base.OnMouseDown(e);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            Dirty(null);
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            Dirty(null);
        }

        // ---------------- cells ----------------

        public UltraTreeNodeCell ActiveCell
        {
            get => activeCell;
            set { if (value == null) activeCell = null; else ActivateCell(value); }
        }

        internal void ActivateCell(UltraTreeNodeCell cell)
        {
            if (cell.Node.Tree != this) return;
            activeCell = cell;
            SelectedNode = cell.Node.Shown;
            AfterCellActivate?.Invoke(this, EventArgs.Empty);
            Invalidate();
        }

        internal UltraTreeNodeCell CellAt(UltraTreeNode node, int x)
        {
            if (!ShowsColumns) return null;
            foreach (var c in CellRects(node, node.Shown.Bounds, Indent))
                if (x >= c.Value.Left && x < c.Value.Right) return node.Cells[c.Key];
            return null;
        }

        /// <summary>Edits the cell in a text box over it; Enter or leaving takes the text, Escape drops it.</summary>
        internal void BeginEdit(UltraTreeNodeCell cell)
        {
            EndEdit(false);
            var allow = cell.Node.AllowCellEdit != AllowCellEdit.Default ? cell.Node.AllowCellEdit
                : cell.Column.AllowCellEdit != AllowCellEdit.Default ? cell.Column.AllowCellEdit : ColumnSettings.AllowCellEdit;
            if (allow == AllowCellEdit.Disabled || !ShowsColumns || cell.Node.Tree != this) return;
            cell.Node.BringIntoView();
            var r = CellRects(cell.Node, cell.Node.Shown.Bounds, Indent).FirstOrDefault(c => c.Key == cell.Column).Value;
            if (r.IsEmpty) return;
            editingCell = cell;
            editor = new TextBox { Bounds = r, Text = Convert.ToString(cell.Value, CultureInfo.CurrentCulture), Font = Font };
            editor.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) EndEdit(e.KeyCode == Keys.Escape);
            };
            editor.LostFocus += (s, e) => EndEdit(false);
            Controls.Add(editor);
            editor.Focus();
            AfterCellEnterEditMode?.Invoke(this, new AfterCellEnterEditModeEventArgs(cell));
        }

        internal void EndEdit(UltraTreeNode node, bool cancel)
        {
            if (editingCell?.Node == node) EndEdit(cancel);
        }

        internal void EndEdit(bool cancel)
        {
            var box = editor;
            var cell = editingCell;
            if (box == null) return;
            editor = null;
            editingCell = null;
            Controls.Remove(box);
            box.Dispose();
            if (!cancel) cell.Value = box.Text;
            AfterCellExitEditMode?.Invoke(this, new AfterCellExitEditModeEventArgs(cell));
        }

        // ---------------- showing ----------------

        internal bool ShowsColumns => viewStyle != ViewStyle.Standard && ShownColumns.Count > 0;

        /// <summary>The visible columns of the root column set, by OriginX (unplaced ones last), then by index.</summary>
        internal List<UltraTreeNodeColumn> ShownColumns =>
            shownColumns ?? (shownColumns = ColumnSettings.RootColumnSet.Columns.Where(c => c.Visible)
                .OrderBy(c => c.LayoutInfo.OriginX < 0 ? int.MaxValue : c.LayoutInfo.OriginX).ThenBy(c => c.Index).ToList());

        internal void ColumnsChanged()
        {
            shownColumns = null;
            Dirty(null);
        }

        /// <summary>The cells' rectangles on a node's row: the first starts at the node's text; the column edges line up for every level.</summary>
        internal IEnumerable<KeyValuePair<UltraTreeNodeColumn, Rectangle>> CellRects(UltraTreeNode node, Rectangle bounds, int indent)
        {
            int right = bounds.X - node.Level * indent, x = bounds.X;
            foreach (var col in ShownColumns)
            {
                right += col.ShownWidth;
                int r = Math.Max(right, x + 24);
                yield return new KeyValuePair<UltraTreeNodeColumn, Rectangle>(col, new Rectangle(x, bounds.Y, r - x, bounds.Height));
                x = r;
            }
        }

        /// <summary>Marks a node (null: every node) to be shown anew; the tree catches up once the current work is done.</summary>
        internal void Dirty(UltraTreeNode node)
        {
            lock (dirty)
            {
                if (node == null) allDirty = true;
                else dirty.Add(node);
                if (flushQueued || !IsHandleCreated) return;
                flushQueued = true;
            }
            BeginInvoke((Action)Flush);
        }

        private void Flush()
        {
            List<UltraTreeNode> nodes;
            lock (dirty)
            {
                flushQueued = false;
                nodes = allDirty ? AllNodes().ToList() : dirty.ToList();
                allDirty = false;
                dirty.Clear();
            }
            if (nodes.Count == 0)
            {
                Invalidate();
                return;
            }
            int charWidth = Math.Max(1, TextRenderer.MeasureText("0000000000", Font).Width / 10);
            BeginUpdate();
            updating++;
            try
            {
                foreach (var n in nodes)
                {
                    if (n.Tree != this) continue;
                    var text = ShownText(n, charWidth);
                    if (n.Shown.Text != text) n.Shown.Text = text;
                    if (n.Nodes.Count == 0)
                    {
                        bool indicator = NeedsExpansionIndicator(n);
                        if (indicator && n.Shown.Nodes.Count == 0) n.Shown.Nodes.Add(new TreeNode());
                        else if (!indicator && n.Shown.Nodes.Count > 0) n.Shown.Nodes.Clear();
                    }
                }
            }
            finally
            {
                updating--;
                EndUpdate();
            }
        }

        /// <summary>The TreeNode's text: the node's text, or its cells padded to about the columns' widths (so the row is as wide as its cells).</summary>
        private string ShownText(UltraTreeNode node, int charWidth)
        {
            if (!ShowsColumns) return Shown(node.Text, NodeEditor(node));
            var sb = new StringBuilder();
            foreach (var col in ShownColumns)
            {
                var t = Shown(node.Cells.TextOf(col), col.EditorComponent);
                sb.Append(t.PadRight(Math.Max(t.Length + 1, col.ShownWidth / charWidth)));
            }
            return sb.ToString().TrimEnd();
        }

        private object NodeEditor(UltraTreeNode node) => node.OwnOverride?.EditorComponent ?? Override.EditorComponent;

        /// <summary>The text as its editor shows it: through a formatted-text editor, its runs without the markup, each bold or not.</summary>
        internal static List<KeyValuePair<string, bool>> Runs(string text, object editor)
        {
            text = text ?? "";
            if (!(editor is UltraFormattedLinkLabel)) return new List<KeyValuePair<string, bool>> { new KeyValuePair<string, bool>(text, false) };
            var runs = new List<KeyValuePair<string, bool>>();
            var bold = new Stack<bool>(new[] { false });
            int pos = 0;
            // The tag added at the end closes the last run.
            foreach (Match m in Regex.Matches(text + "<end/>", @"<(/?)(\w+)([^>]*)>"))
            {
                if (m.Index > pos) runs.Add(new KeyValuePair<string, bool>(WebUtility.HtmlDecode(text.Substring(pos, m.Index - pos)), bold.Peek()));
                pos = m.Index + m.Length;
                if (m.Groups[1].Value == "/") { if (bold.Count > 1) bold.Pop(); }
                else if (!m.Groups[3].Value.EndsWith("/") && !m.Groups[2].Value.Equals("br", StringComparison.OrdinalIgnoreCase))
                    bold.Push(bold.Peek() || Regex.IsMatch(m.Value, @"^<(b|strong)\b|font-weight\s*:\s*bold", RegexOptions.IgnoreCase));
            }
            return runs;
        }

        internal static string Shown(string text, object editor) => string.Concat(Runs(text, editor).Select(r => r.Key));

        private List<KeyValuePair<string, Font>> Pieces(string text, Font font, object editor) =>
            Runs(text, editor).Select(r => new KeyValuePair<string, Font>(r.Key, !r.Value ? font
                : boldFonts.TryGetValue(font, out var b) ? b : boldFonts[font] = new Font(font, FontStyle.Bold))).ToList();

        internal Image ResolveImage(object image)
        {
            if (image == null) return null;
            if (image is Image img) return img;
            if (resolvedImages.TryGetValue(image, out img)) return img;
            if (image is Icon ico) img = ico.ToBitmap();
            else if (image is string k && imageList != null && imageList.Images.ContainsKey(k)) img = imageList.Images[k];
            else if (image is int i && imageList != null && i >= 0 && i < imageList.Images.Count) img = imageList.Images[i];
            resolvedImages[image] = img;
            return img;
        }

        private Image NodeImage(UltraTreeNode node)
        {
            foreach (var o in node.LeftImages)
            {
                var img = ResolveImage(o);
                if (img != null) return img;
            }
            return node.OwnOverride?.OwnNodeAppearance?.GetImage() ?? Override.OwnNodeAppearance?.GetImage();
        }

        protected override void OnDrawNode(DrawTreeNodeEventArgs e)
        {
            if (!(e.Node.Tag is UltraTreeNode node) || e.Bounds.Width <= 0 || e.Bounds.Height <= 0) return;
            var image = NodeImage(node);
            var slot = slots.ImageSize;
            if (image != null)
                e.Graphics.DrawImage(image, new Rectangle(e.Bounds.X - slot.Width - 3, e.Bounds.Y + (e.Bounds.Height - slot.Height) / 2, slot.Width, slot.Height));
            PaintNode(e.Graphics, node, e.Bounds, Indent, e.Node == SelectedNode);
        }

        /// <summary>Draws a node's content (text, or cells) with its right images; also used for printing.</summary>
        internal void PaintNode(Graphics g, UltraTreeNode node, Rectangle bounds, int indent, bool selected)
        {
            var active = selected ? Override.ActiveNodeAppearance : null;
            var nodeApp = node.OwnOverride?.OwnNodeAppearance;
            var treeApp = Override.OwnNodeAppearance;
            Color highlight = selected ? SystemColors.Highlight : Color.Empty, highlightText = selected ? SystemColors.HighlightText : Color.Empty;
            int x = bounds.X;
            if (!ShowsColumns)
            {
                var pieces = Pieces(node.Text, FontOf(active, nodeApp, treeApp), NodeEditor(node));
                var r = new Rectangle(x, bounds.Y, pieces.Sum(p => TextRenderer.MeasureText(g, p.Key, p.Value).Width) + 2, bounds.Height);
                Paint(g, r, pieces, Back(highlight, active, nodeApp, treeApp), Fore(highlightText, active, nodeApp, treeApp), HAlign.Left, null);
                x = r.Right;
            }
            else
            {
                var set = ColumnSettings.RootColumnSet;
                foreach (var c in CellRects(node, bounds, indent))
                {
                    var col = c.Key;
                    var cell = node.Cells.Find(col);
                    var cellApp = cell != null && cell.HasAppearance ? cell.Appearance : null;
                    var apps = new[] { active, cellApp, col.CellAppearance, set.CellAppearance, nodeApp, treeApp };
                    var align = apps.Where(a => a != null && a.TextHAlign != HAlign.Default).Select(a => a.TextHAlign).DefaultIfEmpty(col.IsNumeric ? HAlign.Right : HAlign.Left).First();
                    Paint(g, c.Value, Pieces(cell?.Text ?? col.Display(null), FontOf(apps), col.EditorComponent), Back(highlight, apps), Fore(highlightText, apps), align, cellApp?.GetImage());
                    if (set.BorderStyleCell != UIElementBorderStyle.None && set.BorderStyleCell != UIElementBorderStyle.Default)
                        using (var pen = new Pen(set.CellAppearance.BorderColor.IsEmpty ? Color.LightGray : set.CellAppearance.BorderColor))
                            g.DrawRectangle(pen, c.Value.X, c.Value.Y, c.Value.Width - 1, c.Value.Height - 1);
                    x = c.Value.Right;
                }
            }
            foreach (var o in node.RightImages)
            {
                var img = ResolveImage(o);
                if (img == null) continue;
                int h = Math.Min(bounds.Height, img.Height), w = img.Width * h / Math.Max(1, img.Height);
                g.DrawImage(img, new Rectangle(x + 2, bounds.Y + (bounds.Height - h) / 2, w, h));
                x += w + 2;
            }
        }

        private void Paint(Graphics g, Rectangle r, List<KeyValuePair<string, Font>> pieces, Color back, Color fore, HAlign align, Image image)
        {
            if (!back.IsEmpty && back.A > 0)
                using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
            var textRect = r;
            if (image != null)
            {
                int s = Math.Min(r.Height - 2, 16);
                g.DrawImage(image, new Rectangle(r.X + 1, r.Y + (r.Height - s) / 2, s, s));
                textRect = new Rectangle(r.X + s + 3, r.Y, Math.Max(0, r.Width - s - 3), r.Height);
            }
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.NoPrefix | TextFormatFlags.EndEllipsis
                | (align == HAlign.Right ? TextFormatFlags.Right : align == HAlign.Center ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Left);
            foreach (var p in pieces)
            {
                TextRenderer.DrawText(g, p.Key, p.Value, textRect, fore.IsEmpty ? ForeColor : fore, flags);
                int w = pieces.Count == 1 ? 0 : TextRenderer.MeasureText(g, p.Key, p.Value, textRect.Size, flags).Width;
                textRect = new Rectangle(textRect.X + w, textRect.Y, Math.Max(0, textRect.Width - w), textRect.Height);
            }
        }

        private static Color Back(Color first, params Appearance[] apps) =>
            !first.IsEmpty ? first : apps.Where(a => a != null && !a.BackColor.IsEmpty).Select(a => a.BackColor).FirstOrDefault();

        private static Color Fore(Color first, params Appearance[] apps) =>
            !first.IsEmpty ? first : apps.Where(a => a != null && !a.ForeColor.IsEmpty).Select(a => a.ForeColor).FirstOrDefault();

        private Font FontOf(params Appearance[] apps) =>
            apps.Where(a => a != null).Select(a => a.FontData.ToFont(Font)).FirstOrDefault(f => f != null) ?? Font;

        // ---------------- XML ----------------

        /// <summary>Saves the nodes (key, text, expanded state, cell values, image keys) as XML.</summary>
        public void SaveAsXml(string fileName) => new XElement("UltraTree", Nodes.Select(SaveNode)).Save(fileName);

        private static XElement SaveNode(UltraTreeNode n) => new XElement("Node",
            n.Key == null ? null : new XAttribute("Key", n.Key),
            n.Text == null ? null : new XAttribute("Text", n.Text),
            new XAttribute("Expanded", n.Expanded),
            n.Cells.Filled.Select(c => new XElement("Cell", new XAttribute("Key", c.Key), Convert.ToString(c.Value, CultureInfo.InvariantCulture))),
            n.LeftImages.OfType<string>().Select(k => new XElement("LeftImage", k)),
            n.RightImages.OfType<string>().Select(k => new XElement("RightImage", k)),
            n.Nodes.Select(SaveNode));

        /// <summary>Replaces the nodes by those of a file written by SaveAsXml.</summary>
        public void LoadFromXml(string fileName)
        {
            var root = XElement.Load(fileName);
            Nodes.Clear();
            BeginUpdate();
            try { foreach (var x in root.Elements("Node")) LoadNode(x, Nodes); }
            finally { EndUpdate(); }
        }

        private void LoadNode(XElement x, TreeNodesCollection into)
        {
            var n = new UltraTreeNode { Key = (string)x.Attribute("Key"), Text = (string)x.Attribute("Text") };
            into.Add(n);
            foreach (var c in x.Elements("Cell"))
            {
                var col = ColumnSettings.RootColumnSet.Columns.Find((string)c.Attribute("Key"));
                if (col != null) n.Cells[col].Value = UltraTreeNodeCell.ToColumnType(c.Value, col.DataType, CultureInfo.InvariantCulture);
            }
            foreach (var k in x.Elements("LeftImage")) n.LeftImages.Add(k.Value);
            foreach (var k in x.Elements("RightImage")) n.RightImages.Add(k.Value);
            foreach (var child in x.Elements("Node")) LoadNode(child, n.Nodes);
            if ((bool?)x.Attribute("Expanded") == true) n.Expanded = true;
        }

        /// <summary>The element of the whole tree: ElementFromPoint gives the element of the node or cell at a point.</summary>
        private class TreeElement : ControlUIElementBase
        {
            private readonly UltraTree tree;

            public TreeElement(UltraTree tree) : base(tree)
            {
                this.tree = tree;
            }

            public override UIElement ElementFromPoint(Point point)
            {
                var node = tree.NodeAtRow(point.Y);
                if (node == null) return this;
                UIElement element = new ContextElement(this, node, node.Shown.Bounds);
                var cell = tree.CellAt(node, point.X);
                return cell == null ? element : new ContextElement(element, cell, Rectangle.Empty);
            }
        }

        private class ContextElement : UIElement
        {
            public ContextElement(UIElement parent, object context, Rectangle rect) : base(parent)
            {
                PrimaryContext = context;
                Rect = rect;
            }
        }
    }
}
