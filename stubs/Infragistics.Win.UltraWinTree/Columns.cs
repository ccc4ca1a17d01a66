// Stand-in for the columns of Infragistics.Win.UltraWinTree (UltraTreeColumnSet, UltraTreeNodeColumn, the
// column layout, UltraTreeNodeCell): each node holds one value per column of the tree's root column set; the
// tree shows the visible columns' values side by side (ordered by OriginX, as wide as the preferred sizes),
// formatted with the column's format, and a value is kept as the column's data type.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeColumnSettings
    {
        private readonly UltraTree tree;
        private UltraTreeColumnSet rootColumnSet;

        internal UltraTreeColumnSettings(UltraTree tree)
        {
            this.tree = tree;
            RootColumnSet = new UltraTreeColumnSet();
        }

        public UltraTreeColumnSet RootColumnSet
        {
            get => rootColumnSet;
            set
            {
                rootColumnSet = value ?? new UltraTreeColumnSet();
                rootColumnSet.Tree = tree;
                tree.ColumnsChanged();
            }
        }

        public AllowCellEdit AllowCellEdit { get; set; }
        public DefaultableBoolean AllowSorting { get; set; }
        public AutoFitColumns AutoFitColumns { get; set; }
        public bool AutoGenerateColumnSets { get; set; }
        public ColumnAutoSizeMode ColumnAutoSizeMode { get; set; }
        public TabNavigation TabNavigation { get; set; }
        public Appearance ActiveCellAppearance { get; set; } = new Appearance();
    }

    public class UltraTreeColumnSet
    {
        public UltraTreeColumnSet()
        {
            Columns = new TreeColumnsCollection(this);
        }

        internal UltraTree Tree { get; set; }

        public TreeColumnsCollection Columns { get; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public Appearance CellAppearance { get; set; } = new Appearance();
        public HeaderStyle HeaderStyle { get; set; }
        public DefaultableBoolean AllowSorting { get; set; }
    }

    public class TreeColumnsCollection : IEnumerable<UltraTreeNodeColumn>
    {
        private readonly List<UltraTreeNodeColumn> list = new List<UltraTreeNodeColumn>();
        private readonly UltraTreeColumnSet owner;

        internal TreeColumnsCollection(UltraTreeColumnSet owner)
        {
            this.owner = owner;
        }

        public int Count => list.Count;
        public UltraTreeNodeColumn this[int index] => list[index];

        public UltraTreeNodeColumn this[string key] =>
            Find(key) ?? throw new ArgumentException("Key not found: " + key, nameof(key));

        internal UltraTreeNodeColumn Find(string key) =>
            list.FirstOrDefault(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase));

        public bool Exists(string key) => Find(key) != null;

        public UltraTreeNodeColumn Add(UltraTreeNodeColumn column)
        {
            column.Set = owner;
            list.Add(column);
            owner.Tree?.ColumnsChanged();
            return column;
        }

        public void Clear()
        {
            list.Clear();
            owner.Tree?.ColumnsChanged();
        }

        internal int IndexOf(UltraTreeNodeColumn column) => list.IndexOf(column);

        public UltraTreeNodeColumnEnumerator GetEnumerator() => new UltraTreeNodeColumnEnumerator(list.ToList());
        IEnumerator<UltraTreeNodeColumn> IEnumerable<UltraTreeNodeColumn>.GetEnumerator() => GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();

        public class UltraTreeNodeColumnEnumerator : IEnumerator<UltraTreeNodeColumn>
        {
            private readonly List<UltraTreeNodeColumn> items;
            private int index = -1;

            internal UltraTreeNodeColumnEnumerator(List<UltraTreeNodeColumn> items)
            {
                this.items = items;
            }

            public UltraTreeNodeColumn Current => items[index];
            object IEnumerator.Current => Current;
            public bool MoveNext() => ++index < items.Count;
            public void Reset() => index = -1;
            public void Dispose() { }
        }
    }

    /// <summary>Where a column stands (OriginX orders the columns, -1 puts it after the placed ones) and how wide it is.</summary>
    public class ColumnLayoutInfo
    {
        private readonly UltraTreeColumn column;
        private int originX = -1;
        private Size preferredCellSize, preferredLabelSize;

        internal ColumnLayoutInfo(UltraTreeColumn column)
        {
            this.column = column;
        }

        public int OriginX { get => originX; set { originX = value; column.Changed(); } }
        public int OriginY { get; set; }
        public int SpanX { get; set; }
        public int SpanY { get; set; }
        public Size PreferredCellSize { get => preferredCellSize; set { preferredCellSize = value; column.Changed(); } }
        public Size PreferredLabelSize { get => preferredLabelSize; set { preferredLabelSize = value; column.Changed(); } }
    }

    public class UltraTreeColumn
    {
        internal UltraTreeColumn()
        {
            LayoutInfo = new ColumnLayoutInfo(this);
        }

        internal UltraTreeColumnSet Set { get; set; }

        public string Key { get; set; }
        public ColumnLayoutInfo LayoutInfo { get; }

        internal int ShownWidth
        {
            get
            {
                int w = Math.Max(LayoutInfo.PreferredLabelSize.Width, LayoutInfo.PreferredCellSize.Width);
                return w > 0 ? w : 100;
            }
        }

        internal void Changed() => Set?.Tree?.ColumnsChanged();

        public void PerformAutoResize() => PerformAutoResize(ColumnAutoSizeMode.AllNodes);

        /// <summary>Makes the column as wide as its widest value (and its caption).</summary>
        public void PerformAutoResize(ColumnAutoSizeMode mode)
        {
            var tree = Set?.Tree;
            var column = this as UltraTreeNodeColumn;
            if (tree == null || column == null) return;
            int width = System.Windows.Forms.TextRenderer.MeasureText(column.Text ?? "", tree.Font).Width;
            foreach (var node in tree.AllNodes())
            {
                if (mode == ColumnAutoSizeMode.VisibleNodes && !node.IsShownInView()) continue;
                width = Math.Max(width, System.Windows.Forms.TextRenderer.MeasureText(UltraTree.Shown(node.Cells.TextOf(column), column.EditorComponent), tree.Font).Width);
            }
            LayoutInfo.PreferredLabelSize = new Size(width + 8, LayoutInfo.PreferredLabelSize.Height);
            LayoutInfo.PreferredCellSize = new Size(width + 8, LayoutInfo.PreferredCellSize.Height);
        }
    }

    public class UltraTreeNodeColumn : UltraTreeColumn
    {
        private bool visible = true;
        private string format, nullText;

        public string Text { get; set; }
        public Type DataType { get; set; } = typeof(string);
        public bool Visible { get => visible; set { visible = value; Changed(); } }
        public string Format { get => format; set { format = value; Changed(); } }
        public string NullText { get => nullText; set { nullText = value; Changed(); } }
        public int Index => Set?.Columns.IndexOf(this) ?? -1;
        public Appearance CellAppearance { get; set; } = new Appearance();
        public Appearance ActiveCellAppearance { get; set; } = new Appearance();
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public ButtonDisplayStyle ButtonDisplayStyle { get; set; }
        public DefaultableBoolean AllowSorting { get; set; }
        public Layout.GridBagLayoutAllowMoving AllowMoving { get; set; }
        public ColumnAutoSizeMode AutoSizeMode { get; set; }
        public Nullable Nullable { get; set; }
        public object EditorComponent { get; set; }
        public TipStyleCell TipStyleCell { get; set; }
        public AllowCellEdit AllowCellEdit { get; set; }

        /// <summary>The value as text: the null text when empty, else formatted with the column's format.</summary>
        internal string Display(object value)
        {
            if (value == null || value is DBNull) return NullText ?? "";
            if (!string.IsNullOrEmpty(Format) && value is IFormattable f) return f.ToString(Format, CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        internal bool IsNumeric
        {
            get
            {
                var t = System.Nullable.GetUnderlyingType(DataType ?? typeof(string)) ?? DataType ?? typeof(string);
                return t == typeof(decimal) || t == typeof(double) || t == typeof(float) || t == typeof(int) || t == typeof(short) || t == typeof(long);
            }
        }
    }

    public class UltraTreeNodeCell
    {
        private object value;
        private Appearance appearance;

        internal UltraTreeNodeCell(UltraTreeNode node, UltraTreeNodeColumn column)
        {
            Node = node;
            Column = column;
        }

        public UltraTreeNode Node { get; }
        public UltraTreeNodeColumn Column { get; }
        public string Key => Column.Key;
        public object Tag { get; set; }
        public string Text => Column.Display(value);

        public Appearance Appearance
        {
            get => appearance ?? (appearance = new Appearance());
            set { appearance = value; Node.Changed(); }
        }

        internal bool HasAppearance => appearance != null;

        /// <summary>Kept as the column's data type; a value that can't be turned into it raises DataError and is not taken.</summary>
        public object Value
        {
            get => value;
            set
            {
                object converted;
                try
                {
                    converted = ToColumnType(value, Column.DataType, CultureInfo.CurrentCulture);
                }
                catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException)
                {
                    Node.Tree?.RaiseDataError(new DataErrorEventArgs(this, ex.Message));
                    return;
                }
                this.value = converted;
                Node.Changed();
            }
        }

        internal static object ToColumnType(object value, Type type, IFormatProvider culture)
        {
            if (value == null || value is DBNull || type == null || type == typeof(object) || type.IsInstanceOfType(value)) return value;
            return Convert.ChangeType(value, System.Nullable.GetUnderlyingType(type) ?? type, culture);
        }

        public void Activate() => Node.Tree?.ActivateCell(this);
        public void BeginEdit() => Node.Tree?.BeginEdit(this);
        public void EndEdit(bool cancelEdit) => Node.Tree?.EndEdit(cancelEdit);
    }

    /// <summary>A node's cells: one per column of the tree's root column set, made when first asked for.</summary>
    public class TreeNodeCellsCollection : IEnumerable<UltraTreeNodeCell>
    {
        private readonly UltraTreeNode node;
        private readonly Dictionary<string, UltraTreeNodeCell> cells = new Dictionary<string, UltraTreeNodeCell>(StringComparer.OrdinalIgnoreCase);

        internal TreeNodeCellsCollection(UltraTreeNode node)
        {
            this.node = node;
        }

        private TreeColumnsCollection Columns =>
            node.Tree?.ColumnSettings.RootColumnSet.Columns ?? throw new InvalidOperationException("The node is in no tree, so it has no cells.");

        public UltraTreeNodeCell this[string key] => this[Columns[key]];

        public UltraTreeNodeCell this[UltraTreeNodeColumn column]
        {
            get
            {
                if (!cells.TryGetValue(column.Key ?? "", out var cell) || cell.Column != column)
                    cells[column.Key ?? ""] = cell = new UltraTreeNodeCell(node, column);
                return cell;
            }
        }

        /// <summary>The column's cell if it was made, else null.</summary>
        internal UltraTreeNodeCell Find(UltraTreeNodeColumn column) =>
            cells.TryGetValue(column.Key ?? "", out var cell) && cell.Column == column ? cell : null;

        internal string TextOf(UltraTreeNodeColumn column) => Find(column)?.Text ?? column.Display(null);

        public bool Exists(string key) => node.Tree?.ColumnSettings.RootColumnSet.Columns.Exists(key) == true;

        /// <summary>The cells that hold a value, without making cells for the others.</summary>
        internal IEnumerable<UltraTreeNodeCell> Filled => cells.Values.Where(c => c.Value != null && !(c.Value is DBNull));

        public UltraTreeNodeCellEnumerator GetEnumerator() => new UltraTreeNodeCellEnumerator(Columns.Select(c => this[c]).ToList());
        IEnumerator<UltraTreeNodeCell> IEnumerable<UltraTreeNodeCell>.GetEnumerator() => GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();

        public class UltraTreeNodeCellEnumerator : IEnumerator<UltraTreeNodeCell>
        {
            private readonly List<UltraTreeNodeCell> items;
            private int index = -1;

            internal UltraTreeNodeCellEnumerator(List<UltraTreeNodeCell> items)
            {
                this.items = items;
            }

            public UltraTreeNodeCell Current => items[index];
            object IEnumerator.Current => Current;
            public bool MoveNext() => ++index < items.Count;
            public void Reset() => index = -1;
            public void Dispose() { }
        }
    }
}
