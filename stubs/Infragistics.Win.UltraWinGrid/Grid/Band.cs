// Stands in for the band and column model of Infragistics.Win.UltraWinGrid (UltraGridBand, UltraGridColumn, its header, sorted columns, column filters, groups and row layout infos).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    /// <summary>Keyed collection base: items by index or by key (case-insensitive).</summary>
    public abstract class KeyedCollectionBase<T> : IEnumerable<T>, IEnumerable where T : class
    {
        internal readonly List<T> List = new List<T>();
        internal abstract string KeyOf(T item);

        public int Count { get { return List.Count; } }
        public T this[int index] { get { return List[index]; } }
        public T this[string key]
        {
            get
            {
                var it = Find(key);
                if (it == null) throw new ArgumentException("Key not found: " + key, nameof(key));
                return it;
            }
        }
        internal T Find(string key) { return List.FirstOrDefault(i => string.Equals(KeyOf(i), key, StringComparison.OrdinalIgnoreCase)); }
        public bool Exists(string key) { return Find(key) != null; }
        public bool Contains(T item) { return List.Contains(item); }
        public IEnumerator<T> GetEnumerator() { return List.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return List.GetEnumerator(); }
    }

    public class UltraGridBand
    {
        private readonly string designerKey;

        public UltraGridBand(string key, int parentIndex)
        {
            designerKey = key;
            Key = key;
            Columns = new ColumnsCollection(this);
            Summaries = new SummarySettingsCollection(this);
            SortedColumns = new SortedColumnsCollection(this);
            ColumnFilters = new ColumnFiltersCollection(this);
            Groups = new GroupsCollection(this);
        }

        internal UltraGridLayout Layout { get; set; }
        internal UltraGrid Grid { get { return Layout?.Grid; } }
        /// <summary>The list the band's rows come from (item properties, child relations).</summary>
        internal PropertyDescriptorCollection ItemProperties { get; set; }

        public string Key { get; set; }
        public UltraGridBand ParentBand { get; internal set; }
        public ColumnsCollection Columns { get; }
        public SummarySettingsCollection Summaries { get; }
        public SortedColumnsCollection SortedColumns { get; }
        public ColumnFiltersCollection ColumnFilters { get; }
        public GroupsCollection Groups { get; }
        public UltraGridOverride Override { get; } = new UltraGridOverride();
        public BandHeader Header { get; } = new BandHeader();
        public bool Hidden { get; set; }
        public bool ColHeadersVisible { get { return colHeadersVisible; } set { colHeadersVisible = value; Grid?.ApplyLayout(); } }
        private bool colHeadersVisible = true;
        public bool GroupHeadersVisible { get; set; } = true;
        public string SummaryFooterCaption { get; set; }
        public string AddButtonCaption { get; set; }
        public string AddButtonToolTipText { get; set; }
        public RowLayoutStyle RowLayoutStyle { get; set; }
        public RowLayoutsCollection RowLayouts { get; } = new RowLayoutsCollection();
        public bool HeaderVisible { get; set; }

        /// <summary>Adds a new row to the band's list and makes it the active row.</summary>
        public UltraGridRow AddNew() { return Grid?.AddNewRow(); }

        private readonly Dictionary<string, UltraGridColumn> stash = new Dictionary<string, UltraGridColumn>(StringComparer.OrdinalIgnoreCase);
        /// <summary>Keeps a column the data lacks now, with its settings, for a later data source that has it.</summary>
        internal void StashColumn(UltraGridColumn column) { stash[column.Key] = column; }
        internal UltraGridColumn Stash(string key)
        {
            UltraGridColumn c;
            if (stash.TryGetValue(key, out c)) stash.Remove(key);
            return c;
        }

        /// <summary>Columns in the order they are shown: by VisiblePosition, then by index.</summary>
        internal List<UltraGridColumn> OrderedColumns()
        {
            return Columns.List.Select((c, i) => new { c, i }).OrderBy(x => x.c.Header.VisiblePosition < 0 ? int.MaxValue : x.c.Header.VisiblePosition).ThenBy(x => x.i).Select(x => x.c).ToList();
        }
    }

    public class BandHeader
    {
        public string Caption { get; set; }
        public int VisiblePosition { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
    }

    public class ColumnsCollection : KeyedCollectionBase<UltraGridColumn>
    {
        private readonly UltraGridBand band;
        internal ColumnsCollection(UltraGridBand band) { this.band = band; }
        internal override string KeyOf(UltraGridColumn item) { return item.Key; }

        public UltraGridColumn Add(string key) { return Add(key, key); }
        public UltraGridColumn Add(string key, string caption)
        {
            var c = new UltraGridColumn(key, 0) { };
            c.Header.Caption = caption;
            Insert(c);
            band.Grid?.RebuildColumns();
            return c;
        }
        public void AddRange(object[] columns) { foreach (UltraGridColumn c in columns) Insert(c); }
        public new ColumnEnumerator GetEnumerator() { return new ColumnEnumerator(List.ToList()); }
        public void Remove(string key) { var c = Find(key); if (c != null) { List.Remove(c); band.Grid?.RebuildColumns(); } }
        internal void Insert(UltraGridColumn c) { c.Band = band; List.Add(c); }
    }

    public class ColumnEnumerator : ItemEnumerator<UltraGridColumn>
    {
        internal ColumnEnumerator(List<UltraGridColumn> items) : base(items) { }
    }

    /// <summary>Walks a copy of a collection's items (MoveNext / Current), and is itself enumerable.</summary>
    public abstract class ItemEnumerator<T> : IEnumerator<T>, IEnumerable<T>
    {
        private readonly List<T> items;
        private int position = -1;
        internal ItemEnumerator(List<T> items) { this.items = items; }
        public T Current { get { return items[position]; } }
        object IEnumerator.Current { get { return Current; } }
        public bool MoveNext() { return ++position < items.Count; }
        public void Reset() { position = -1; }
        public void Dispose() { }
        public IEnumerator<T> GetEnumerator() { return this; }
        IEnumerator IEnumerable.GetEnumerator() { return this; }
    }

    public class ColumnHeader
    {
        private readonly UltraGridColumn column;
        private string caption;
        private int visiblePosition = -1;
        internal ColumnHeader(UltraGridColumn column) { this.column = column; }

        public string Caption { get { return caption ?? column?.Key; } set { caption = value; column?.Sync(); } }
        public int VisiblePosition { get { return visiblePosition; } set { visiblePosition = value; column?.Band?.Grid?.ApplyColumnOrder(); } }
        public Appearance Appearance { get; set; } = new Appearance();
        public string ToolTipText { get; set; }
        public object Editor { get; set; }
        public UltraGridColumn Column { get { return column; } }
        internal bool CaptionSet { get { return caption != null; } }
        internal void SetPosition(int position) { visiblePosition = position; }
    }

    public class UltraGridColumn : Infragistics.Win.CalcEngine.IFormulaProvider
    {
        private bool hidden;
        private int width;
        private string format;
        private Activation cellActivation;
        private ColumnStyle style;
        private object valueList;
        private readonly AppearanceSlot cellAppearance;

        /// <summary>A column bound to the data field of the same key.</summary>
        public UltraGridColumn(string key) { Key = key; Header = new ColumnHeader(this); cellAppearance = new AppearanceSlot(Sync); }
        /// <summary>A column of its own, not bound to a data field.</summary>
        public UltraGridColumn(string key, int unboundIndex) : this(key) { IsUnbound = true; }
        /// <summary>A bound column that belongs to a group.</summary>
        public UltraGridColumn(string key, int index, object valueList, int groupId, int position, int level) : this(key) { GroupId = groupId; }

        internal int GroupId { get; }
        /// <summary>Declared as a column of its own (not a data field).</summary>
        internal bool IsUnbound { get; }
        /// <summary>Made by a loaded layout; dropped when the data has no such field.</summary>
        internal bool FromLayout { get; set; }
        internal PropertyDescriptor Property { get; set; }
        internal bool IsBound { get { return Property != null; } }
        internal DataGridViewColumn ViewColumn { get; set; }

        public string Key { get; set; }
        public UltraGridBand Band { get; internal set; }
        public ColumnHeader Header { get; }
        public Type DataType { get { return dataType ?? (Property != null ? Nullable.GetUnderlyingType(Property.PropertyType) ?? Property.PropertyType : typeof(string)); } set { dataType = value; } }
        private Type dataType;

        public bool Hidden { get { return hidden; } set { hidden = value; Sync(); Band?.Grid?.RefreshSummaries(); } }
        public int Width { get { return ViewColumn != null ? ViewColumn.Width : width; } set { width = value; Sync(); } }
        public int MinWidth { get; set; }
        public int MaxWidth { get; set; }
        public string Format { get { return format; } set { format = value; Sync(); } }
        public IFormatProvider FormatInfo { get; set; }
        public string NullText { get; set; }
        public Activation CellActivation { get { return cellActivation; } set { cellActivation = value; Sync(); } }
        public Appearance CellAppearance { get { return cellAppearance.Value; } set { cellAppearance.Value = value; } }
        public Appearance CellButtonAppearance { get; set; } = new Appearance();
        public Appearance MergedCellAppearance { get; set; } = new Appearance();
        public ConditionValueAppearance ValueBasedAppearance { get; set; }
        public ColumnStyle Style { get { return style; } set { style = value; Band?.Grid?.RebuildColumns(); } }
        /// <summary>A ValueList (or another list of values) that maps data values to the shown text.</summary>
        public object ValueList { get { return valueList; } set { valueList = value; Band?.Grid?.RebuildColumns(); } }
        private object editorComponent;

        /// <summary>The editor of the column's cells; a combo editor's items become the column's drop-down list.</summary>
        public object EditorComponent
        {
            get { return editorComponent; }
            set
            {
                editorComponent = value;
                if (valueList != null || !(value is Infragistics.Win.UltraWinEditors.UltraComboEditor combo)) return;
                var list = new ValueList();
                Action copy = () =>
                {
                    list.ValueListItems.Clear();
                    foreach (ValueListItem item in combo.Items) list.ValueListItems.Add(item.DataValue, item.DisplayText);
                };
                copy();
                combo.Items.Changed += (s, e) => copy();
                ValueList = list;
            }
        }
        public object DefaultCellValue { get; set; }

        private string formula;

        /// <summary>A formula over the band's other columns ([key]); the column shows its value for each row.</summary>
        public string Formula { get { return formula; } set { formula = value; Band?.Grid?.Invalidate(true); Band?.Grid?.RefreshSummaries(); } }

        public IEnumerable<string> Operands { get { return Band == null ? Enumerable.Empty<string>() : Band.Columns.Where(c => c != this).Select(c => "[" + c.Key + "]").ToList(); } }
        public ButtonDisplayStyle ButtonDisplayStyle { get; set; }
        public ColumnAutoSizeMode AutoSizeMode { get; set; }
        public GroupByMode GroupByMode { get; set; }
        public MergedCellStyle MergedCellStyle { get; set; }
        public MergedCellEvaluationType MergedCellEvaluationType { get; set; }
        public MergedCellContentArea MergedCellContentArea { get; set; }
        public ExcludeFromColumnChooser ExcludeFromColumnChooser { get; set; }
        public AllowRowSummaries AllowRowSummaries { get; set; }
        public DefaultableBoolean CellMultiLine { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public bool HiddenWhenGroupBy { get; set; }
        public RowLayoutColumnInfo RowLayoutColumnInfo { get; } = new RowLayoutColumnInfo();
        public UltraGridGroup Group { get; set; }

        public SortIndicator SortIndicator
        {
            get
            {
                var s = Band?.SortedColumns.List.FirstOrDefault(c => c == this);
                return s == null ? SortIndicator.None : (s.sortDescending ? SortIndicator.Descending : SortIndicator.Ascending);
            }
            set
            {
                if (Band == null) return;
                Band.SortedColumns.List.Remove(this);
                if (value == SortIndicator.Ascending || value == SortIndicator.Descending)
                {
                    sortDescending = value == SortIndicator.Descending;
                    Band.SortedColumns.List.Insert(0, this);
                }
                Band.Grid?.ApplySort();
            }
        }
        internal bool sortDescending;
        internal bool groupBy;

        public bool IsGroupByColumn { get { return groupBy && Band != null && Band.SortedColumns.Contains(this); } }

        public bool VertScrollBar { get; set; }
        public void ResetFormat() { Format = null; }
        public void PerformAutoResize() { ViewColumn?.DataGridView?.AutoResizeColumn(ViewColumn.Index); }

        /// <summary>The value as shown: through the value list and the format.</summary>
        internal string GetText(object value)
        {
            if (value == null || value is DBNull) return NullText ?? "";
            if (valueList is ValueList vl) return vl.GetText(value);
            if (!string.IsNullOrEmpty(format) && value is IFormattable f) return f.ToString(format, FormatInfo ?? CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        internal bool IsReadOnly
        {
            get { return cellActivation != Activation.AllowEdit || Style == ColumnStyle.Button; }
        }

        /// <summary>Applies the column's settings to the shown column.</summary>
        internal void Sync()
        {
            var vc = ViewColumn;
            if (vc == null) return;
            vc.HeaderText = Header.Caption;
            vc.Visible = !hidden;
            if (width > 0 && vc.Width != width) vc.Width = width;
            if (MinWidth > 2) vc.MinimumWidth = MinWidth;
            vc.ReadOnly = IsReadOnly;
            vc.DefaultCellStyle.Format = format;
            if (FormatInfo != null) vc.DefaultCellStyle.FormatProvider = FormatInfo;
            if (NullText != null) vc.DefaultCellStyle.NullValue = NullText;
            if (CellMultiLine == DefaultableBoolean.True) vc.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            CellAppearance.ApplyTo(vc.DefaultCellStyle, vc.DataGridView?.Font);
            if (!string.IsNullOrEmpty(Header.ToolTipText)) vc.ToolTipText = Header.ToolTipText;
        }
    }

    public enum ColumnAutoSizeMode { Default, None, VisibleRows, SiblingRowsOnly, AllRowsInBand }

    public class SortedColumnsCollection : IEnumerable<UltraGridColumn>
    {
        private readonly UltraGridBand band;
        internal readonly List<UltraGridColumn> List = new List<UltraGridColumn>();
        internal SortedColumnsCollection(UltraGridBand band) { this.band = band; }

        public int Count { get { return List.Count; } }
        public UltraGridColumn this[int index] { get { return List[index]; } }
        public UltraGridColumn this[string key] { get { return List.First(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public bool Contains(UltraGridColumn column) { return List.Contains(column); }
        public bool Contains(string key) { return List.Any(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)); }

        public int Add(string key, bool descending) { return Add(band.Columns[key], descending, false); }
        public int Add(string key, bool descending, bool groupBy) { return Add(band.Columns[key], descending, groupBy); }
        public int Add(UltraGridColumn column, bool descending) { return Add(column, descending, false); }
        public int Add(UltraGridColumn column, bool descending, bool groupBy)
        {
            List.Remove(column);
            column.sortDescending = descending;
            column.groupBy = groupBy;
            if (groupBy) List.Insert(List.Count(c => c.groupBy), column); else List.Add(column);
            band.Grid?.ApplySort();
            return List.IndexOf(column);
        }
        public void Remove(UltraGridColumn column) { List.Remove(column); band.Grid?.ApplySort(); }
        public void Clear() { List.Clear(); band.Grid?.ApplySort(); }
        public void RefreshSort(bool regroup) { band.Grid?.ApplySort(); }
        public IEnumerator<UltraGridColumn> GetEnumerator() { return List.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return List.GetEnumerator(); }
    }

    public class ColumnFiltersCollection : IEnumerable<ColumnFilter>
    {
        private readonly UltraGridBand band;
        private readonly Dictionary<string, ColumnFilter> filters = new Dictionary<string, ColumnFilter>(StringComparer.OrdinalIgnoreCase);
        internal ColumnFiltersCollection(UltraGridBand band) { this.band = band; }

        public ColumnFilter this[string key]
        {
            get
            {
                ColumnFilter f;
                if (!filters.TryGetValue(key, out f)) { f = new ColumnFilter(band, key); filters[key] = f; }
                return f;
            }
        }
        public ColumnFilter this[UltraGridColumn column] { get { return this[column.Key]; } }
        public void ClearAllFilters() { foreach (var f in filters.Values) f.FilterConditions.ClearSilently(); band.Grid?.ApplyFilter(); }
        public IEnumerator<ColumnFilter> GetEnumerator() { return filters.Values.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return filters.Values.GetEnumerator(); }
    }

    public enum FilterLogicalOperator { And, Or }

    public class ColumnFilter
    {
        internal ColumnFilter(UltraGridBand band, string key) { Band = band; Key = key; FilterConditions = new FilterConditionsCollection(this); }
        internal UltraGridBand Band { get; }
        internal string Key { get; }
        public UltraGridColumn Column { get { return Band.Columns.Find(Key); } }
        public FilterConditionsCollection FilterConditions { get; }
        public FilterLogicalOperator LogicalOperator { get; set; }
    }

    public class FilterConditionsCollection : IEnumerable<FilterCondition>
    {
        private readonly ColumnFilter filter;
        private readonly List<FilterCondition> list = new List<FilterCondition>();
        internal FilterConditionsCollection(ColumnFilter filter) { this.filter = filter; }
        public int Count { get { return list.Count; } }
        public FilterCondition this[int index] { get { return list[index]; } }
        public FilterCondition Add(FilterComparisionOperator op, object value)
        {
            var c = new FilterCondition(op, value);
            list.Add(c);
            filter.Band.Grid?.ApplyFilter();
            return c;
        }
        public void Clear() { list.Clear(); filter.Band.Grid?.ApplyFilter(); }
        internal void ClearSilently() { list.Clear(); }
        internal void AddSilently(FilterCondition condition) { list.Add(condition); }
        public IEnumerator<FilterCondition> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public class FilterCondition
    {
        public FilterCondition(FilterComparisionOperator comparisionOperator, object compareValue) { ComparisionOperator = comparisionOperator; CompareValue = compareValue; }
        public FilterComparisionOperator ComparisionOperator { get; set; }
        public object CompareValue { get; set; }
    }

    public class GroupsCollection : KeyedCollectionBase<UltraGridGroup>
    {
        private readonly UltraGridBand band;
        internal GroupsCollection(UltraGridBand band) { this.band = band; }
        internal override string KeyOf(UltraGridGroup item) { return item.Key; }
        public UltraGridGroup Add(string key) { var g = new UltraGridGroup(key, 0) { Band = band }; List.Add(g); return g; }
        public UltraGridGroup Add(string key, string caption) { var g = Add(key); g.Header.Caption = caption; return g; }
        public void Add(UltraGridGroup group) { group.Band = band; List.Add(group); }
        public void AddRange(UltraGridGroup[] groups) { foreach (var g in groups) Add(g); }
        public void Remove(UltraGridGroup group) { List.Remove(group); }
        public void Remove(string key) { List.RemoveAll(g => string.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase)); }
    }

    public class UltraGridGroup
    {
        public UltraGridGroup() : this("", 0) { }
        public UltraGridGroup(string key, int id) { Key = key; Id = id; }
        internal int Id { get; }
        public string Key { get; set; }
        public bool Hidden { get; set; }
        public BandHeader Header { get; } = new BandHeader();
        public RowLayoutGroupInfo RowLayoutGroupInfo { get; } = new RowLayoutGroupInfo();
        public GroupColumnsCollection Columns { get { return new GroupColumnsCollection(this); } }
        internal UltraGridBand Band { get; set; }
    }

    /// <summary>The columns of a group.</summary>
    public class GroupColumnsCollection : IEnumerable<UltraGridColumn>
    {
        private readonly UltraGridGroup group;
        internal GroupColumnsCollection(UltraGridGroup group) { this.group = group; }
        private IEnumerable<UltraGridColumn> Items { get { return group.Band == null ? Enumerable.Empty<UltraGridColumn>() : group.Band.Columns.Where(c => c.Group == group || c.GroupId != 0 && c.GroupId == group.Id); } }
        public int Count { get { return Items.Count(); } }
        public void Add(UltraGridColumn column) { column.Group = group; }
        public void Remove(UltraGridColumn column) { if (column.Group == group) column.Group = null; }
        public IEnumerator<UltraGridColumn> GetEnumerator() { return Items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class RowLayoutGroupInfo
    {
        public LabelSpan LabelSpan { get; set; }
    }

    public enum LabelSpan { Default }

    /// <summary>Where a column sits in a row layout (kept; the stand-in shows the columns side by side).</summary>
    public class RowLayoutColumnInfo
    {
        public RowLayoutColumnInfo() { }
        public RowLayoutColumnInfo(RowLayoutColumnInfoContext context, string key, int index, DefaultableBoolean allowCellSizing) { Key = key; }
        public string Key { get; set; }
        public int OriginX { get; set; }
        public int OriginY { get; set; }
        public int SpanX { get; set; }
        public int SpanY { get; set; }
    }

    public enum LabelPosition { Default, None, Top, Bottom, Left, Right }

    public class RowLayout
    {
        public RowLayout() { }
        public RowLayout(string key) { Key = key; }
        public string Key { get; set; }
        public RowLayoutStyle RowLayoutStyle { get; set; }
        public List<RowLayoutColumnInfo> ColumnInfos { get; } = new List<RowLayoutColumnInfo>();
    }

    public class RowLayoutsCollection : KeyedCollectionBase<RowLayout>
    {
        internal override string KeyOf(RowLayout item) { return item.Key; }
        public void Add(RowLayout layout) { List.Add(layout); }
        public void AddRange(RowLayout[] layouts) { List.AddRange(layouts); }
    }
}
