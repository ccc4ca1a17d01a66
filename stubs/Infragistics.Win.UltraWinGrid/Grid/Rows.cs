// Stands in for the rows and cells of Infragistics.Win.UltraWinGrid (UltraGridRow, UltraGridGroupByRow, UltraGridCell, RowsCollection, the selection): each row stands for one item of the bound list.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridRow
    {
        private readonly Dictionary<UltraGridColumn, UltraGridCell> cells = new Dictionary<UltraGridColumn, UltraGridCell>();
        internal readonly Dictionary<string, object> UnboundValues = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        private readonly AppearanceSlot appearance;
        private bool hidden;

        internal UltraGridRow(UltraGridBand band, object listObject, UltraGrid grid)
        {
            Band = band; ListObject = listObject; Grid = grid;
            appearance = new AppearanceSlot(() => Grid?.InvalidateRow(this));
        }

        internal UltraGrid Grid { get; }
        internal RowsCollection ParentCollection { get; set; }
        /// <summary>The key of the item across rebinding: the DataRow of a DataRowView, else the item.</summary>
        internal static object ItemKey(object item) { return item is DataRowView drv ? drv.Row : item; }

        public UltraGridBand Band { get; }
        public object ListObject { get; internal set; }
        public virtual int Index { get { return ParentCollection?.IndexOf(this) ?? -1; } }
        public virtual bool IsGroupByRow { get { return false; } }
        public UltraGridRow ParentRow { get; internal set; }
        public bool Expanded { get; set; } = true;
        public object Tag { get; set; }
        public string Description { get; set; }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public Appearance CellAppearance { get; set; } = new Appearance();
        public CellsCollection Cells { get { return new CellsCollection(this); } }
        public bool Hidden { get { return hidden; } set { hidden = value; Grid?.ApplyRowHidden(this); } }
        public bool Selected { get { return Grid != null && Grid.IsRowSelected(this); } set { Grid?.SelectRow(this, value); } }
        public bool Activated { get { return Grid != null && Grid.ActiveRow == this; } set { if (value) Activate(); } }

        public ChildBandsCollection ChildBands { get { return new ChildBandsCollection(this); } }

        public bool Activate() { Grid?.ActivateRow(this); return true; }
        public bool Delete() { return Delete(true); }
        public bool Delete(bool displayPrompt) { return Grid != null ? Grid.DeleteRows(new[] { this }, displayPrompt) : DeleteItem(); }
        public void Refresh() { Grid?.InvalidateRow(this); }
        public void Refresh(RefreshRow action) { Grid?.InvalidateRow(this); }
        public void PerformAutoSize() { Grid?.AutoResizeRow(this); }

        internal UltraGridCell GetCell(UltraGridColumn column)
        {
            UltraGridCell c;
            if (!cells.TryGetValue(column, out c)) { c = new UltraGridCell(this, column); cells[column] = c; }
            return c;
        }
        internal bool HasCell(UltraGridColumn column, out UltraGridCell cell) { return cells.TryGetValue(column, out cell); }

        internal object GetValue(UltraGridColumn column)
        {
            if (column.Property != null && ListObject != null && column.Band == Band)
            {
                if (ListObject is DataRowView drv)
                {
                    var row = drv.Row;
                    if (row.RowState == DataRowState.Deleted || row.RowState == DataRowState.Detached && !drv.IsNew) return DBNull.Value;
                    return drv[column.Property.Name];
                }
                return column.Property.GetValue(ListObject);
            }
            if (!string.IsNullOrEmpty(column.Formula)) return FormulaValue(column.Formula);
            object v;
            return UnboundValues.TryGetValue(column.Key, out v) ? v : column.DefaultCellValue;
        }

        /// <summary>The value of a column formula for this row: each [column key] takes this row's value.</summary>
        private object FormulaValue(string formula)
        {
            var expression = System.Text.RegularExpressions.Regex.Replace(formula, @"\[(?://)?([^\]]+)\]", m =>
            {
                var col = Band.Columns.Find(m.Groups[1].Value);
                if (col == null || !string.IsNullOrEmpty(col.Formula)) return m.Value;
                var value = GetValue(col);
                if (value == null || value is DBNull) return "0";
                if (value is string text) return "'" + text.Replace("'", "''") + "'";
                if (value is DateTime date) return "#" + date.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#";
                return Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
            });
            try
            {
                return new DataTable().Compute(expression, null);
            }
            catch (Exception)
            {
                return DBNull.Value;
            }
        }

        internal void SetValue(UltraGridColumn column, object value)
        {
            if (column.Property != null && ListObject != null)
            {
                if (ListObject is DataRowView drv)
                {
                    var dc = drv.Row.Table.Columns[column.Property.Name];
                    drv.Row[dc] = value == null ? DBNull.Value : ConvertTo(value, dc.DataType);
                }
                else column.Property.SetValue(ListObject, value is DBNull ? null : ConvertTo(value, column.DataType));
            }
            else UnboundValues[column.Key] = value;
        }

        internal static object ConvertTo(object value, Type type)
        {
            if (value == null || value is DBNull || type == null || type.IsInstanceOfType(value)) return value;
            if (value is string s && s.Length == 0 && type != typeof(string)) return DBNull.Value;
            try { return Convert.ChangeType(value, type, CultureInfo.CurrentCulture); }
            catch (InvalidCastException) { return value; }
        }

        private bool DeleteItem()
        {
            if (ListObject is DataRowView drv) { drv.Delete(); return true; }
            return false;
        }
    }

    public class UltraGridGroupByRow : UltraGridRow
    {
        internal UltraGridGroupByRow(UltraGridBand band, UltraGridColumn column, object value, List<UltraGridRow> rows, int level, UltraGrid grid) : base(band, null, grid)
        {
            Column = column; Value = value;
            Rows = new RowsCollection(band, rows, grid, level + 1, this);
            Description = column.Header.Caption + " : " + ValueAsDisplayText + " (" + Rows.FilteredInNonGroupByRowCount + " items)";
        }
        public override bool IsGroupByRow { get { return true; } }
        public UltraGridColumn Column { get; }
        public object Value { get; }
        public string ValueAsDisplayText { get { return Column.GetText(Value); } }
        public RowsCollection Rows { get; }
    }

    public class ChildBandsCollection : IEnumerable<UltraGridChildBand>
    {
        private readonly List<UltraGridChildBand> list = new List<UltraGridChildBand>();
        internal ChildBandsCollection(UltraGridRow row)
        {
            if (row.ListObject is DataRowView drv && row.Band.Layout != null)
            {
                foreach (DataRelation rel in drv.Row.Table.ChildRelations)
                {
                    var band = row.Band.Layout.Bands.Find(rel.RelationName) ?? row.Band.Layout.Bands.Find(rel.ChildTable.TableName);
                    if (band == null) continue;
                    var items = drv.CreateChildView(rel).Cast<DataRowView>().Select(c => (UltraGridRow)new UltraGridRow(band, c, row.Grid) { ParentRow = row }).ToList();
                    list.Add(new UltraGridChildBand(band, new RowsCollection(band, items, null, 0, row)));
                }
            }
        }
        public int Count { get { return list.Count; } }
        public UltraGridChildBand this[int index] { get { return list[index]; } }
        public UltraGridChildBand this[string key] { get { return list.First(b => string.Equals(b.Band.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public IEnumerator<UltraGridChildBand> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public class UltraGridChildBand
    {
        internal UltraGridChildBand(UltraGridBand band, RowsCollection rows) { Band = band; Rows = rows; }
        public UltraGridBand Band { get; }
        public RowsCollection Rows { get; }
    }

    public class RowsCollection : IEnumerable<UltraGridRow>, IEnumerable
    {
        private readonly List<UltraGridRow> dataRows;
        private List<UltraGridRow> items;
        private readonly int level;
        private readonly UltraGrid grid;
        private SummaryValuesCollection summaryValues;

        internal RowsCollection(UltraGridBand band, List<UltraGridRow> dataRows, UltraGrid grid, int level, UltraGridRow parentRow)
        {
            Band = band; this.dataRows = dataRows; this.grid = grid; this.level = level; ParentRow = parentRow;
        }

        public UltraGridBand Band { get; }
        public UltraGridRow ParentRow { get; }

        /// <summary>The rows at this level: group-by rows while the band is grouped, else the data rows.</summary>
        private List<UltraGridRow> Items
        {
            get
            {
                if (items != null) return items;
                var groupCols = Band == null ? new List<UltraGridColumn>() : Band.SortedColumns.List.Where(c => c.groupBy).ToList();
                if (level < groupCols.Count)
                {
                    var col = groupCols[level];
                    items = dataRows.GroupBy(r => Normalize(r.GetValue(col))).Select(g => (UltraGridRow)new UltraGridGroupByRow(Band, col, g.First().GetValue(col), g.ToList(), level, grid) { ParentRow = ParentRow }).ToList();
                }
                else items = dataRows;
                foreach (var r in items) r.ParentCollection = this;
                return items;
            }
        }

        private static object Normalize(object v) { return v == null || v is DBNull ? (object)DBNull.Value : v is string s ? s.ToUpperInvariant() : v; }

        public int Count { get { return Items.Count; } }
        public UltraGridRow this[int index] { get { return Items[index]; } }
        public int IndexOf(UltraGridRow row) { return Items.IndexOf(row); }
        public bool Contains(UltraGridRow row) { return Items.Contains(row); }

        /// <summary>The data rows (not group-by rows) that pass the filters and are not hidden.</summary>
        public UltraGridRow[] GetFilteredInNonGroupByRows() { return dataRows.Where(r => !r.Hidden).ToArray(); }
        /// <summary>The data rows (not group-by rows), hidden and filtered-out ones included.</summary>
        public UltraGridRow[] GetAllNonGroupByRows() { return dataRows.ToArray(); }
        public int FilteredInNonGroupByRowCount { get { return dataRows.Count(r => !r.Hidden); } }

        public SummaryValuesCollection SummaryValues
        {
            get { return summaryValues ?? (summaryValues = new SummaryValuesCollection(Band == null ? Enumerable.Empty<SummarySettings>() : Band.Summaries, GetFilteredInNonGroupByRows())); }
        }

        /// <summary>The rows of the given type at every level.</summary>
        public IEnumerable GetRowEnumerator(GridRowType rowType) { return GetRowEnumerator(rowType, null, null); }
        public IEnumerable GetRowEnumerator(GridRowType rowType, UltraGridBand bandToEnumerate, UltraGridBand lowestLevelBand)
        {
            var result = new List<UltraGridRow>();
            Collect(this, rowType, result);
            return result;
        }

        private static void Collect(RowsCollection rows, GridRowType rowType, List<UltraGridRow> result)
        {
            foreach (var r in rows.Items)
            {
                if (r is UltraGridGroupByRow g)
                {
                    if (rowType == GridRowType.GroupByRow) result.Add(g);
                    Collect(g.Rows, rowType, result);
                }
                else if (rowType != GridRowType.GroupByRow) result.Add(r);
            }
        }

        public void ExpandAll(bool recursive) { foreach (var r in Items) r.Expanded = true; }
        public void CollapseAll(bool recursive) { foreach (var r in Items) r.Expanded = false; }
        public void Refresh(RefreshRow action) { grid?.RefreshRows(); }
        public void Refresh(RefreshRow action, bool fireInitializeRow) { grid?.RefreshRows(); }

        public RowEnumerator GetEnumerator() { return new RowEnumerator(Items.ToList()); }
        IEnumerator<UltraGridRow> IEnumerable<UltraGridRow>.GetEnumerator() { return Items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return Items.GetEnumerator(); }
    }

    public class RowEnumerator : ItemEnumerator<UltraGridRow>
    {
        internal RowEnumerator(List<UltraGridRow> items) : base(items) { }
    }

    public class CellsCollection : IEnumerable<UltraGridCell>
    {
        private readonly UltraGridRow row;
        internal CellsCollection(UltraGridRow row) { this.row = row; }
        public int Count { get { return row.Band.Columns.Count; } }
        public UltraGridCell this[int index] { get { return row.GetCell(row.Band.Columns[index]); } }
        public UltraGridCell this[string key] { get { return row.GetCell(row.Band.Columns[key]); } }
        public UltraGridCell this[UltraGridColumn column] { get { return row.GetCell(column); } }
        public bool Exists(string key) { return row.Band.Columns.Exists(key); }
        public IEnumerator<UltraGridCell> GetEnumerator() { return row.Band.Columns.Select(c => row.GetCell(c)).ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraGridCell
    {
        private readonly AppearanceSlot appearance;
        private Activation? activation;

        internal UltraGridCell(UltraGridRow row, UltraGridColumn column)
        {
            Row = row; Column = column;
            appearance = new AppearanceSlot(() => row.Grid?.InvalidateRow(row));
        }

        public UltraGridRow Row { get; }
        public UltraGridColumn Column { get; }
        public object Tag { get; set; }
        public string ToolTipText { get; set; }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public Appearance ButtonAppearance { get; set; } = new Appearance();
        public Activation Activation { get { return activation ?? Column.CellActivation; } set { activation = value; Row.Grid?.InvalidateRow(Row); } }
        internal bool ActivationSet { get { return activation.HasValue; } }
        public object ValueList { get; set; }
        public bool Hidden { get; set; }
        public bool IgnoreRowColActivation { get; set; }
        /// <summary>An editor whose owner's format the cell is shown with.</summary>
        public EmbeddableEditorBase Editor { get { return editor; } set { editor = value; Row.Grid?.InvalidateRow(Row); } }
        private EmbeddableEditorBase editor;

        /// <summary>The cell's value list (else the column's), with the item of the cell's current value as its selected item.</summary>
        public ValueList ValueListResolved
        {
            get
            {
                var vl = (ValueList ?? Column.ValueList) as ValueList;
                if (vl == null) return null;
                var v = IsInEditMode && Row.Grid.EditingValue(this) is object ev ? ev : Row.GetValue(Column);
                var item = vl.ValueListItems.FindByValue(v) ?? vl.ValueListItems.FirstOrDefault(i => i.DisplayText == Convert.ToString(v));
                vl.SelectedItemIndex = item == null ? -1 : vl.ValueListItems.IndexOf(item);
                return vl;
            }
        }

        public object Value
        {
            get
            {
                if (Row.Grid != null && Row.Grid.IsEditing(this)) return Row.Grid.EditingValue(this);
                return Row.GetValue(Column);
            }
            set { SetValue(value, false); }
        }
        public string Text { get { return Row.Grid != null && Row.Grid.IsEditing(this) ? Convert.ToString(Row.Grid.EditingValue(this)) : Column.GetText(Row.GetValue(Column)); } }
        public bool IsInEditMode { get { return Row.Grid != null && Row.Grid.IsEditing(this); } }

        public bool SetValue(object value, bool storeInUndoStatck)
        {
            Row.SetValue(Column, value);
            Row.Grid?.OnCellValueSet(this);
            return true;
        }

        public bool Activate() { Row.Grid?.ActivateCell(this); return true; }
        public void Refresh() { Row.Grid?.InvalidateRow(Row); }
    }

    public class SelectedRowsCollection : IEnumerable<UltraGridRow>
    {
        private readonly List<UltraGridRow> list;
        internal SelectedRowsCollection(List<UltraGridRow> list) { this.list = list; }
        public int Count { get { return list.Count; } }
        public UltraGridRow this[int index] { get { return list[index]; } }
        public bool Contains(UltraGridRow row) { return list.Contains(row); }
        public RowEnumerator GetEnumerator() { return new RowEnumerator(list.ToList()); }
        IEnumerator<UltraGridRow> IEnumerable<UltraGridRow>.GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    /// <summary>The selected rows, cells and columns of a grid.</summary>
    public class Selected
    {
        private readonly UltraGrid grid;
        internal Selected(UltraGrid grid) { this.grid = grid; }
        public SelectedRowsCollection Rows { get { return new SelectedRowsCollection(grid.SelectedRowList()); } }
    }
}
