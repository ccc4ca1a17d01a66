// Stands in for Infragistics.Win.UltraWinGrid.UltraGrid: a DataGridView that shows, sorts, filters, sums and edits the list it is bound to, with the captions, hidden columns, formats and summaries the code sets, and raises the grid's events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    [Designer("System.Windows.Forms.Design.ControlDesigner, System.Design")]
    public partial class UltraGrid : UserControl, ISupportInitialize
    {
        internal readonly GridView View;
        private readonly DataGridView footer;
        private readonly Label caption;
        private readonly Dictionary<object, UltraGridRow> rowCache = new Dictionary<object, UltraGridRow>();
        private List<UltraGridRow> dataRows = new List<UltraGridRow>();
        private Dictionary<UltraGridRow, int> rowIndex = new Dictionary<UltraGridRow, int>();
        private RowsCollection rows;
        private BindingSource bindingSource;
        private object dataSource;
        private string dataMember = "";
        private bool initializing, binding, settingValue;
        private string baseRowFilter = "", baseSort = "";
        private bool listFiltered;
        private int updateLevel;
        private UltraGridRow lastActiveRow, codeAddedRow;
        private SummaryValuesCollection lastSummaries;

        public UltraGrid()
        {
            View = new GridView(this) { Dock = DockStyle.Fill, AutoGenerateColumns = false, VirtualMode = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, BorderStyle = System.Windows.Forms.BorderStyle.None };
            footer = new DataGridView
            {
                Dock = DockStyle.Bottom, Visible = false, ColumnHeadersVisible = false, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                AllowUserToResizeRows = false, ScrollBars = ScrollBars.None, TabStop = false, BorderStyle = System.Windows.Forms.BorderStyle.None, Enabled = true,
                SelectionMode = DataGridViewSelectionMode.CellSelect
            };
            footer.DefaultCellStyle.BackColor = SystemColors.Control;
            footer.DefaultCellStyle.SelectionBackColor = SystemColors.Control;
            footer.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText;
            footer.DefaultCellStyle.Font = new Font(Control.DefaultFont, FontStyle.Bold);
            caption = new Label { Dock = DockStyle.Top, Visible = false, TextAlign = ContentAlignment.MiddleLeft, Height = 20, BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText };
            Controls.Add(View);
            Controls.Add(footer);
            Controls.Add(caption);
            DisplayLayout = new UltraGridLayout(this);
            Selected = new Selected(this);
            HookView();
        }

        // ---------------- public surface ----------------

        public UltraGridLayout DisplayLayout { get; }
        public Selected Selected { get; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public bool UseAppStyling { get; set; } = true;
        public bool ExitEditModeOnLeave { get; set; } = true;
        /// <summary>The calculation manager the grid's formulas use (kept; the stand-in computes no formulas).</summary>
        public object CalcManager { get; set; }
        public override string Text { get { return base.Text; } set { base.Text = value; caption.Text = value; ApplyLayout(); } }

        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; if (!initializing) Bind(); }
        }

        public string DataMember
        {
            get { return dataMember; }
            set { dataMember = value ?? ""; if (!initializing && dataSource != null) Bind(); }
        }
        public void DataBind() { Bind(); }

        public RowsCollection Rows { get { return rows ?? (rows = new RowsCollection(Band0, ListedRows(), this, 0, null)); } }

        /// <summary>The data rows: the pending item that the view's add row made is none until it is committed (a row added by code is).</summary>
        private List<UltraGridRow> ListedRows() { return dataRows.Where(r => r == codeAddedRow || !(r.ListObject is DataRowView drv && drv.IsNew)).ToList(); }

        /// <summary>Whether that add row holds nothing typed (its values are still a new row's): updating or leaving the grid commits no such row.</summary>
        private bool UntouchedAddRow()
        {
            return dataRows.Except(ListedRows()).Any(r => r.ListObject is DataRowView drv && drv.Row.Table.Columns.Cast<DataColumn>().All(c => c.AutoIncrement || c.Expression.Length > 0 || Equals(drv.Row[c], c.DefaultValue)));
        }

        public UltraGridRow ActiveRow
        {
            get { var c = View.CurrentCell; return c == null ? null : RowAt(c.RowIndex); }
            set { if (value == null) View.CurrentCell = null; else ActivateRow(value); }
        }

        public UltraGridCell ActiveCell
        {
            get
            {
                var c = View.CurrentCell;
                var row = c == null ? null : RowAt(c.RowIndex);
                var col = c == null ? null : ColumnOf(c.ColumnIndex);
                return row == null || col == null ? null : row.GetCell(col);
            }
            set { if (value == null) View.CurrentCell = null; else ActivateCell(value); }
        }

        public void BeginUpdate() { updateLevel++; View.SuspendLayout(); }
        public void EndUpdate() { EndUpdate(true); }
        public void EndUpdate(bool invalidate)
        {
            if (updateLevel > 0) updateLevel--;
            View.ResumeLayout();
            if (invalidate) View.Invalidate();
        }

        /// <summary>Commits the cell being edited and the current row to the data source.</summary>
        public void UpdateData()
        {
            if (View.IsCurrentCellInEditMode) View.EndEdit();
            if (!UntouchedAddRow()) try { bindingSource?.EndEdit(); } catch (Exception) { }
        }

        public bool PerformAction(UltraGridAction action) { return PerformAction(action, false, false); }
        public bool PerformAction(UltraGridAction action, bool shift, bool control)
        {
            var c = View.CurrentCell;
            switch (action)
            {
                case UltraGridAction.EnterEditMode: return c != null && View.BeginEdit(true);
                case UltraGridAction.ExitEditMode: return !View.IsCurrentCellInEditMode || View.EndEdit();
                case UltraGridAction.CommitRow: UpdateData(); return true;
                case UltraGridAction.AboveCell: return c != null && MoveTo(c.RowIndex - 1, c.ColumnIndex);
                case UltraGridAction.BelowCell: return c != null && MoveTo(c.RowIndex + 1, c.ColumnIndex);
                case UltraGridAction.NextCellByTab: return c != null && MoveBy(1);
                case UltraGridAction.PrevCellByTab: return c != null && MoveBy(-1);
            }
            return false;
        }

        public void PrintPreview() { PrintPreview(null); }
        public void Print() { using (var doc = new GridPrintDocument(this, null)) doc.Print(); }

        public void PrintPreview(object printLayout)
        {
            var e = new CancelablePrintPreviewEventArgs(Text);
            using (var doc = new GridPrintDocument(this, e.DefaultLogicalPageLayoutInfo))
            using (var dlg = new PrintPreviewDialog { Document = doc, UseAntiAlias = true })
            {
                e.PrintDocument = doc;
                InitializePrintPreview?.Invoke(this, e);
                if (e.Cancel) return;
                var s = e.PrintPreviewSettings;
                if (s.DialogWidth > 0 && s.DialogHeight > 0) { dlg.StartPosition = FormStartPosition.Manual; dlg.Bounds = new Rectangle(s.DialogLeft, s.DialogTop, s.DialogWidth, s.DialogHeight); }
                if (s.Zoom > 0) dlg.PrintPreviewControl.Zoom = s.Zoom;
                dlg.ShowDialog(FindForm());
            }
        }

        // ---------------- events ----------------

        public event EventHandler<InitializeLayoutEventArgs> InitializeLayout;
        public event EventHandler<InitializeRowEventArgs> InitializeRow;
        public event EventHandler<InitializeGroupByRowEventArgs> InitializeGroupByRow;
        public event EventHandler<ClickCellEventArgs> ClickCell;
        public event EventHandler<CellEventArgs> ClickCellButton;
        public event EventHandler<DoubleClickCellEventArgs> DoubleClickCell;
        public event EventHandler<DoubleClickRowEventArgs> DoubleClickRow;
        public event EventHandler<CellEventArgs> AfterCellUpdate;
        public event EventHandler<CellEventArgs> CellChange;
        public event EventHandler<CellEventArgs> AfterCellListCloseUp;
        public event EventHandler<CancelableCellEventArgs> BeforeCellUpdate;
        public event EventHandler<BeforeRowInsertEventArgs> BeforeRowInsert;
        public event EventHandler<RowEventArgs> AfterRowInsert;
        public event EventHandler<BeforeRowsDeletedEventArgs> BeforeRowsDeleted;
        public event EventHandler AfterRowsDeleted;
        public event EventHandler AfterRowActivate;
        public event CancelEventHandler BeforeRowDeactivate;
        public event EventHandler<CancelableRowEventArgs> BeforeRowUpdate;
        public event EventHandler<RowEventArgs> AfterRowUpdate;
        public event EventHandler<AfterSelectChangeEventArgs> AfterSelectChange;
        public event EventHandler<AfterRowFilterChangedEventArgs> AfterRowFilterChanged;
        public event EventHandler<BandEventArgs> AfterSortChange;
        public event EventHandler<SummaryValueChangedEventArgs> SummaryValueChanged;
        public event EventHandler<CancelablePrintPreviewEventArgs> InitializePrintPreview;
        public event CancelEventHandler SelectionDrag;
        public event CancelEventHandler BeforeEnterEditMode;
        public event EventHandler<Infragistics.Win.PropertyChangedEventArgs> PropertyChanged;

        // ---------------- ISupportInitialize ----------------

        public void BeginInit() { initializing = true; }
        public void EndInit()
        {
            initializing = false;
            if (dataSource != null) Bind(); else { RebuildColumns(); ApplyLayout(); }
        }

        // ---------------- binding ----------------

        internal UltraGridBand Band0 { get { return DisplayLayout.Bands.Count > 0 ? DisplayLayout.Bands[0] : null; } }

        private void Bind()
        {
            // A source that the form is still initializing (its BindingSource or DataSet) is bound once it is ready.
            if (dataSource is ISupportInitializeNotification pending && !pending.IsInitialized)
            {
                EventHandler ready = null;
                ready = (s, e) => { pending.Initialized -= ready; if (ReferenceEquals(dataSource, pending)) Bind(); };
                pending.Initialized += ready;
                return;
            }
            binding = true;
            try
            {
                if (View.IsCurrentCellInEditMode) View.CancelEdit();
                View.DataSource = null;
                if (bindingSource != null) bindingSource.ListChanged -= OnListChanged;
                bindingSource = null;
                rowCache.Clear();
                if (dataSource == null)
                {
                    SetRows(new List<UltraGridRow>());
                    RebuildColumns();
                    return;
                }
                // A BindingSource of the form is used as it is, so that the controls bound to it follow the grid's row.
                // The view's own filter and sort, read before a BindingSource over it resets them.
                var ownView = dataSource as DataView ?? DataViewOf(dataSource as BindingSource);
                baseRowFilter = ownView?.RowFilter ?? "";
                baseSort = ownView?.Sort ?? "";
                var bs = dataSource as BindingSource;
                if (bs == null || !string.IsNullOrEmpty(dataMember))
                {
                    bs = new BindingSource();
                    bs.DataSource = FlatSource(dataSource);
                    if (!string.IsNullOrEmpty(dataMember) && ListBindingHelper.GetListItemProperties(dataSource).Find(dataMember, true) != null) bs.DataMember = dataMember;
                }
                bindingSource = bs;

                var props = bs.GetItemProperties(null);
                string key = ListName(bs);
                var band = PickBand(key, 0);
                band.Key = key;
                band.ItemProperties = props;
                var bands = new List<UltraGridBand> { band };
                if (DataViewOf(bs) is DataView dv && dv.Table != null)
                    foreach (DataRelation rel in dv.Table.ChildRelations)
                    {
                        var child = PickBand(rel.RelationName, bands.Count);
                        child.ParentBand = band;
                        BindColumns(child, ListBindingHelper.GetListItemProperties(rel.ChildTable));
                        bands.Add(child);
                    }
                DisplayLayout.Bands.Set(bands);
                BindColumns(band, props);

                RebuildColumns();
                View.DataSource = bs;
                bs.ListChanged += OnListChanged;
                InitializeLayout?.Invoke(this, new InitializeLayoutEventArgs(DisplayLayout));
                ApplyLayout();
                ApplySortAndFilter(false);
                BuildRows();
            }
            finally { binding = false; }
            RefreshSummaries();
        }

        /// <summary>
        /// A single object (not a list) is one row whose list property is its child band; a flat grid shows the
        /// child rows, so the object's first list property is bound in its place.
        /// </summary>
        private object FlatSource(object source)
        {
            if (!string.IsNullOrEmpty(dataMember) || source is IEnumerable || source is IListSource) return source;
            var list = TypeDescriptor.GetProperties(source).Cast<PropertyDescriptor>().FirstOrDefault(p => typeof(IList).IsAssignableFrom(p.PropertyType));
            return list?.GetValue(source) ?? source;
        }

        /// <summary>The DataView under the binding (also through a BindingSource of the form), or null.</summary>
        private static DataView DataViewOf(BindingSource bs)
        {
            object list = bs?.List;
            for (int i = 0; i < 4 && list is BindingSource inner; i++) list = inner.List;
            return list as DataView;
        }

        private static string ListName(BindingSource bs)
        {
            if (DataViewOf(bs) is DataView dv && dv.Table != null) return dv.Table.TableName;
            string name = ListBindingHelper.GetListName(bs.List, null);
            return string.IsNullOrEmpty(name) ? "Band 0" : name;
        }

        /// <summary>The designer's band of that key, else the designer's band at that position, else a new band.</summary>
        private UltraGridBand PickBand(string key, int index)
        {
            var bands = DisplayLayout.BandsSerializer;
            var b = bands.Find(key) ?? (index < DisplayLayout.Bands.Count && (string.Equals(DisplayLayout.Bands[index].Key, key, StringComparison.OrdinalIgnoreCase) || DisplayLayout.Bands[index].Key == "") ? DisplayLayout.Bands[index] : null);
            if (b == null && index < bands.Count && bands.Find(key) == null && (index > 0 || bands.Count == 1 || !bands.Any(x => x.Key == key))) b = bands[index];
            if (b == null) { b = new UltraGridBand(key, index == 0 ? -1 : 0); bands.Add(b); }
            return b;
        }

        private static void BindColumns(UltraGridBand band, PropertyDescriptorCollection props)
        {
            var bound = new HashSet<UltraGridColumn>();
            foreach (PropertyDescriptor p in props)
            {
                if (typeof(IList).IsAssignableFrom(p.PropertyType) && p.PropertyType != typeof(byte[])) continue;
                var col = band.Columns.Find(p.Name) ?? band.Stash(p.Name);
                if (col == null) { col = new UltraGridColumn(p.Name); }
                if (!band.Columns.Contains(col)) band.Columns.Insert(col);
                col.Property = p;
                bound.Add(col);
            }
            foreach (var c in band.Columns.List.ToList())
                if (!bound.Contains(c) && !c.IsUnbound) { c.Property = null; band.Columns.List.Remove(c); if (!c.FromLayout) band.StashColumn(c); }
        }

        /// <summary>The rows of the bound list, in the shown order; new rows raise InitializeRow.</summary>
        private void BuildRows()
        {
            var band = Band0;
            var list = new List<UltraGridRow>();
            var created = new List<UltraGridRow>();
            if (bindingSource != null && band != null)
            {
                var seen = new HashSet<object>();
                foreach (var item in bindingSource.List)
                {
                    var key = UltraGridRow.ItemKey(item);
                    seen.Add(key);
                    UltraGridRow r;
                    if (!rowCache.TryGetValue(key, out r)) { r = new UltraGridRow(band, item, this); rowCache[key] = r; created.Add(r); }
                    r.ListObject = item;
                    list.Add(r);
                }
                foreach (var k in rowCache.Keys.Where(k => !seen.Contains(k)).ToList()) rowCache.Remove(k);
            }
            SetRows(list);
            ApplyListFilter(band);
            foreach (var r in created) InitializeRow?.Invoke(this, new InitializeRowEventArgs(r, false));
            if (InitializeGroupByRow != null)
                foreach (UltraGridGroupByRow g in Rows.GetRowEnumerator(GridRowType.GroupByRow)) InitializeGroupByRow(this, new InitializeGroupByRowEventArgs(g, false));
            ApplyAllRowsHidden();
        }

        private void SetRows(List<UltraGridRow> list)
        {
            dataRows = list;
            rowIndex = new Dictionary<UltraGridRow, int>();
            for (int i = 0; i < list.Count; i++) rowIndex[list[i]] = i;
            rows = null;
        }

        private void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (binding) return;
            // Mono's view adds a row for every item added, also when the list commits its pending new item: the extra row goes.
            if (e.ListChangedType == ListChangedType.ItemAdded && View.Rows.Count - (View.AllowUserToAddRows ? 1 : 0) > bindingSource.Count) View.Rows.RemoveAt(bindingSource.Count);
            if (e.ListChangedType == ListChangedType.ItemChanged && e.NewIndex >= 0 && e.NewIndex < dataRows.Count && e.PropertyDescriptor != null)
            {
                var r = dataRows[e.NewIndex];
                if (!settingValue) InitializeRow?.Invoke(this, new InitializeRowEventArgs(r, true));
            }
            else if (e.ListChangedType == ListChangedType.Reset || e.ListChangedType == ListChangedType.PropertyDescriptorAdded
                || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted || e.ListChangedType == ListChangedType.PropertyDescriptorChanged)
            {
                // The list behind a BindingSource of the form may have been replaced by one with other fields.
                var now = string.Join("|", bindingSource.GetItemProperties(null).Cast<PropertyDescriptor>().Select(p => p.Name));
                var before = Band0?.ItemProperties == null ? "" : string.Join("|", Band0.ItemProperties.Cast<PropertyDescriptor>().Select(p => p.Name));
                if (now != before) { Bind(); return; }
                BuildRows();
            }
            else BuildRows();
            RefreshSummaries();
        }

        internal void RefreshRows()
        {
            foreach (var r in ListedRows()) InitializeRow?.Invoke(this, new InitializeRowEventArgs(r, true));
            View.Invalidate();
            RefreshSummaries();
        }

        /// <summary>The column's values in all rows of the data, whatever the filters.</summary>
        internal IEnumerable<object> DataRowsUnfiltered(UltraGridColumn column)
        {
            if (DataViewOf(bindingSource) is DataView dv && dv.Table != null && column.IsBound && dv.Table.Columns.Contains(column.Property.Name))
                return dv.Table.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted).Select(r => r[column.Property.Name]);
            return dataRows.Select(r => r.GetValue(column));
        }

        /// <summary>A closed grid stops following its list, which may outlive the form (the program's settings lists).</summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && bindingSource != null) { binding = true; bindingSource.ListChanged -= OnListChanged; View.DataSource = null; bindingSource = null; }
            base.Dispose(disposing);
        }

        /// <summary>Adds a new item to the bound list and activates its row.</summary>
        internal UltraGridRow AddNewRow()
        {
            if (bindingSource == null || !bindingSource.AllowNew) return null;
            var a = new BeforeRowInsertEventArgs(Band0, null);
            BeforeRowInsert?.Invoke(this, a);
            if (a.Cancel) return null;
            var item = bindingSource.AddNew();
            var row = dataRows.FirstOrDefault(r => ReferenceEquals(r.ListObject, item) || Equals(UltraGridRow.ItemKey(r.ListObject), UltraGridRow.ItemKey(item)));
            if (row != null) foreach (var c in Band0.Columns.List.Where(c => c.DefaultCellValue != null && c.Property != null)) row.SetValue(c, c.DefaultCellValue);
            codeAddedRow = row; rows = null;
            if (row != null) { ActivateRow(row); AfterRowInsert?.Invoke(this, new RowEventArgs(row)); }
            return row;
        }

        internal UltraGridRow RowAt(int index) { return index >= 0 && index < dataRows.Count ? dataRows[index] : null; }
        internal int ListIndexOf(UltraGridRow row) { int i; return rowIndex.TryGetValue(row, out i) ? i : -1; }

        internal UltraGridColumn ColumnOf(int viewColumnIndex)
        {
            if (viewColumnIndex < 0 || viewColumnIndex >= View.Columns.Count) return null;
            return View.Columns[viewColumnIndex].Tag as UltraGridColumn;
        }

        // ---------------- columns and looks ----------------

        /// <summary>Makes the shown columns anew from the band's columns.</summary>
        internal void RebuildColumns()
        {
            var band = Band0;
            if (initializing || View == null) return;
            View.SuspendLayout();
            if (View.IsCurrentCellInEditMode) View.CancelEdit();
            foreach (DataGridViewColumn vc in View.Columns) if (vc.Tag is UltraGridColumn old) old.ViewColumn = null;
            View.Columns.Clear();
            fitWeights.Clear();
            if (band != null)
            {
                foreach (var col in band.OrderedColumns())
                {
                    if (!col.IsBound && !col.IsUnbound) continue;
                    var vc = CreateViewColumn(col);
                    vc.Name = col.Key;
                    vc.Tag = col;
                    if (col.IsBound) vc.DataPropertyName = col.Property.Name;
                    vc.SortMode = DataGridViewColumnSortMode.Programmatic;
                    View.Columns.Add(vc);
                    col.ViewColumn = vc;
                    col.Sync();
                }
                ApplyColumnOrder();
            }
            View.ResumeLayout();
            ApplyLayout();
            ApplySortGlyphs();
            BuildFooter();
        }

        private DataGridViewColumn CreateViewColumn(UltraGridColumn col)
        {
            var type = col.DataType;
            if (col.Style == ColumnStyle.Button) return new DataGridViewButtonColumn { FlatStyle = FlatStyle.Standard };
            if (col.ValueList is ValueList vl && !col.IsReadOnly)
            {
                var combo = new DataGridViewComboBoxColumn { DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton, ValueMember = "Value", DisplayMember = "Text", FlatStyle = FlatStyle.Standard };
                Action fill = () => combo.DataSource = vl.ValueListItems.Select(i => new ComboItem(UltraGridRow.ConvertTo(i.DataValue, type), i.DisplayText)).ToList();
                fill();
                vl.ValueListItems.Changed += (s, e) => { if (col.ViewColumn == combo) fill(); };
                return combo;
            }
            if ((type == typeof(bool)) && col.Style != ColumnStyle.TextBox) return new DataGridViewCheckBoxColumn();
            if (typeof(Image).IsAssignableFrom(type) || type == typeof(byte[])) return new DataGridViewImageColumn { ImageLayout = DataGridViewImageCellLayout.Zoom };
            return new DataGridViewTextBoxColumn();
        }

        internal sealed class ComboItem
        {
            internal ComboItem(object value, string text) { Value = value; Text = text; }
            public object Value { get; }
            public string Text { get; }
        }

        internal void ApplyColumnOrder()
        {
            var band = Band0;
            if (band == null) return;
            int i = 0;
            foreach (var col in band.OrderedColumns())
                if (col.ViewColumn != null && col.ViewColumn.DataGridView == View) col.ViewColumn.DisplayIndex = Math.Min(i++, View.Columns.Count - 1);
            SyncFooterColumns();
        }

        /// <summary>Takes the order the user gave the columns back into their visible positions.</summary>
        internal void ReadColumnOrder()
        {
            foreach (DataGridViewColumn vc in View.Columns)
                if (vc.Tag is UltraGridColumn c) c.Header.SetPosition(vc.DisplayIndex);
        }

        internal void ApplyLayout()
        {
            if (View == null || DisplayLayout == null) return;
            var lay = DisplayLayout;
            var ov = lay.Override;
            var bov = Band0?.Override;
            caption.Visible = lay.CaptionVisible != DefaultableBoolean.False && !string.IsNullOrEmpty(Text);
            View.RowHeadersVisible = Pick(bov?.RowSelectors, ov.RowSelectors) != DefaultableBoolean.False;
            View.ReadOnly = Pick(bov?.AllowUpdate, ov.AllowUpdate) == DefaultableBoolean.False;
            var add = bov != null && bov.AllowAddNew != AllowAddNew.Default ? bov.AllowAddNew : ov.AllowAddNew;
            View.AllowUserToAddRows = add != AllowAddNew.Default && add != AllowAddNew.No && !View.ReadOnly && (bindingSource?.AllowNew ?? false);
            var click = bov != null && bov.CellClickAction != CellClickAction.Default ? bov.CellClickAction : ov.CellClickAction;
            View.SelectionMode = click == CellClickAction.RowSelect ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.CellSelect;
            View.EditMode = click == CellClickAction.RowSelect ? DataGridViewEditMode.EditProgrammatically : click == CellClickAction.EditAndSelectText ? DataGridViewEditMode.EditOnEnter : DataGridViewEditMode.EditOnKeystrokeOrF2;
            var selType = bov != null && bov.SelectTypeRow != SelectType.Default ? bov.SelectTypeRow : ov.SelectTypeRow;
            View.MultiSelect = selType != SelectType.Single && selType != SelectType.SingleAutoDrag;
            View.ColumnHeadersVisible = Band0 == null || Band0.ColHeadersVisible;
            View.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;
            FitColumns();
            if (!lay.Appearance.BackColor.IsEmpty) View.BackgroundColor = lay.Appearance.BackColor;
            ov.CellAppearance.ApplyTo(View.DefaultCellStyle, Font);
            bov?.CellAppearance.ApplyTo(View.DefaultCellStyle, Font);
            ov.RowAlternateAppearance.ApplyTo(View.AlternatingRowsDefaultCellStyle, Font);
            var header = ov.HeaderAppearance;
            if (!header.BackColor.IsEmpty || !header.ForeColor.IsEmpty) View.EnableHeadersVisualStyles = false;
            header.ApplyTo(View.ColumnHeadersDefaultCellStyle, Font);
            var sel = ov.SelectedRowAppearance.BackColor.IsEmpty ? lay.DefaultSelectedBackColor : ov.SelectedRowAppearance.BackColor;
            if (!sel.IsEmpty) View.DefaultCellStyle.SelectionBackColor = sel;
            var selFore = ov.SelectedRowAppearance.ForeColor.IsEmpty ? lay.DefaultSelectedForeColor : ov.SelectedRowAppearance.ForeColor;
            if (!selFore.IsEmpty) View.DefaultCellStyle.SelectionForeColor = selFore;
            footer.RowHeadersVisible = View.RowHeadersVisible;
            footer.RowHeadersWidth = View.RowHeadersWidth;
        }

        /// <summary>AutoFitStyle: ResizeAllColumns shares the width among the visible columns by their widths; ExtendLastColumn widens the last one.</summary>
        private void FitColumns()
        {
            var style = DisplayLayout.AutoFitStyle;
            if (style != AutoFitStyle.ResizeAllColumns && style != AutoFitStyle.ExtendLastColumn || fitting) return;
            var cols = View.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
            if (cols.Count == 0) return;
            int avail = View.ClientSize.Width - (View.RowHeadersVisible ? View.RowHeadersWidth : 0) - 2;
            if (View.Controls.OfType<VScrollBar>().Any(v => v.Visible)) avail -= SystemInformation.VerticalScrollBarWidth;
            if (avail <= cols.Count * 10) return;
            fitting = true;
            try
            {
                if (style == AutoFitStyle.ExtendLastColumn)
                {
                    int others = cols.Take(cols.Count - 1).Sum(c => c.Width);
                    var last = cols.Last();
                    if (others + last.Width < avail) last.Width = avail - others;
                    return;
                }
                float total = cols.Sum(c => fitWeights.TryGetValue(c, out var w) ? w : (fitWeights[c] = c.Width));
                int used = 0;
                for (int i = 0; i < cols.Count; i++)
                {
                    int w = i == cols.Count - 1 ? avail - used : (int)(avail * fitWeights[cols[i]] / total);
                    cols[i].Width = Math.Max(cols[i].MinimumWidth, w);
                    used += cols[i].Width;
                }
            }
            finally { fitting = false; }
        }

        private bool fitting;
        private readonly Dictionary<DataGridViewColumn, float> fitWeights = new Dictionary<DataGridViewColumn, float>();

        private static DefaultableBoolean Pick(DefaultableBoolean? band, DefaultableBoolean layout)
        {
            return band.HasValue && band.Value != DefaultableBoolean.Default ? band.Value : layout;
        }

        internal void AutoResizeColumns() { View.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells); }
        internal void AutoResizeRow(UltraGridRow row) { int i = ListIndexOf(row); if (i >= 0 && i < View.Rows.Count) View.AutoResizeRow(i); }

        internal void InvalidateRow(UltraGridRow row)
        {
            int i = ListIndexOf(row);
            if (i >= 0 && i < View.Rows.Count) View.InvalidateRow(i);
        }

        // ---------------- sorting and filtering ----------------

        internal void ApplySort() { if (!binding) ApplySortAndFilter(true); }
        internal void ApplyFilter() { ApplyFilter(null, null); }
        internal void ApplyFilter(UltraGridColumn column, ColumnFilter filter)
        {
            if (binding) return;
            ApplySortAndFilter(true);
            AfterRowFilterChanged?.Invoke(this, new AfterRowFilterChangedEventArgs(column, filter));
            PropertyChanged?.Invoke(this, new Infragistics.Win.PropertyChangedEventArgs(new ChangeInfo("UltraGrid.DisplayLayout.Bands.UltraGridBand.ColumnFilters")));
        }

        /// <summary>Sorts by the band's sorted columns (group-by columns first) and filters by its column filters.</summary>
        private void ApplySortAndFilter(bool rebuild)
        {
            var band = Band0;
            var bs = bindingSource;
            if (band == null || bs == null) return;
            var sortCols = band.SortedColumns.List.Where(c => c.IsBound).ToList();
            string sort = string.Join(", ", sortCols.Select(c => "[" + c.Property.Name.Replace("]", "\\]") + "]" + (c.sortDescending ? " DESC" : " ASC")));
            bool wasBinding = binding;
            binding = true;
            try
            {
                if (DataViewOf(bs) is DataView dv)
                {
                    if (sort.Length == 0) sort = baseSort;
                    if ((dv.Sort ?? "") != sort) dv.Sort = sort;
                    // The view's own filter stays, and the column filters narrow it.
                    string filter = FilterExpression(band);
                    if (baseRowFilter.Length > 0) filter = filter.Length == 0 ? baseRowFilter : "(" + baseRowFilter + ") AND (" + filter + ")";
                    if ((dv.RowFilter ?? "") != filter) dv.RowFilter = filter;
                }
                else if (bs.SupportsSorting && sortCols.Count <= 1)
                {
                    if (sortCols.Count == 0) { if (bs.IsSorted) bs.RemoveSort(); }
                    else bs.ApplySort(sortCols[0].Property, sortCols[0].sortDescending ? ListSortDirection.Descending : ListSortDirection.Ascending);
                }
            }
            finally { binding = wasBinding; }
            ApplySortGlyphs();
            if (rebuild) { BuildRows(); RefreshSummaries(); }
        }

        private void ApplySortGlyphs()
        {
            var band = Band0;
            foreach (DataGridViewColumn vc in View.Columns)
            {
                var c = vc.Tag as UltraGridColumn;
                bool sorted = band != null && c != null && band.SortedColumns.Contains(c);
                vc.HeaderCell.SortGlyphDirection = !sorted ? SortOrder.None : c.sortDescending ? SortOrder.Descending : SortOrder.Ascending;
            }
        }

        /// <summary>A list that is no DataView can't filter itself: the rows that fail the column filters are hidden,
        /// by the same row filter on a table of the bound values.</summary>
        private void ApplyListFilter(UltraGridBand band)
        {
            if (band == null || bindingSource == null || DataViewOf(bindingSource) != null) return;
            string filter = FilterExpression(band);
            if (filter.Length == 0 && !listFiltered) return;
            listFiltered = filter.Length > 0;
            var cols = band.Columns.Cast<UltraGridColumn>().Where(c => c.IsBound).ToList();
            var table = new DataTable();
            foreach (var c in cols) table.Columns.Add(c.Property.Name, Nullable.GetUnderlyingType(c.Property.PropertyType) ?? c.Property.PropertyType);
            foreach (var r in dataRows) table.Rows.Add(cols.Select(c => c.Property.GetValue(r.ListObject) ?? DBNull.Value).ToArray());
            var passing = new HashSet<DataRow>(table.Select(filter));
            for (int i = 0; i < dataRows.Count; i++) dataRows[i].Hidden = !passing.Contains(table.Rows[i]);
        }

        /// <summary>The band's column filters as a DataView row filter.</summary>
        private static string FilterExpression(UltraGridBand band)
        {
            var parts = new List<string>();
            foreach (var f in band.ColumnFilters)
            {
                var col = f.Column;
                if (col == null || !col.IsBound || f.FilterConditions.Count == 0) continue;
                var conds = f.FilterConditions.Select(c => ConditionExpression(col, c)).Where(s => s != null).ToList();
                if (conds.Count > 0) parts.Add("(" + string.Join(f.LogicalOperator == FilterLogicalOperator.Or ? " OR " : " AND ", conds) + ")");
            }
            return string.Join(" AND ", parts);
        }

        private static string ConditionExpression(UltraGridColumn col, FilterCondition c)
        {
            string name = "[" + col.Property.Name.Replace("]", "\\]") + "]";
            string asText = "CONVERT(" + name + ", 'System.String')";
            object v = c.CompareValue;
            bool isNull = v == null || v is DBNull;
            string like = isNull ? "" : EscapeLike(Convert.ToString(v, CultureInfo.InvariantCulture));
            switch (c.ComparisionOperator)
            {
                case FilterComparisionOperator.Contains: return asText + " LIKE '*" + like + "*'";
                case FilterComparisionOperator.DoesNotContain: return "(" + name + " IS NULL OR " + asText + " NOT LIKE '*" + like + "*')";
                case FilterComparisionOperator.StartsWith: return asText + " LIKE '" + like + "*'";
                case FilterComparisionOperator.DoesNotStartWith: return "(" + name + " IS NULL OR " + asText + " NOT LIKE '" + like + "*')";
                case FilterComparisionOperator.EndsWith: return asText + " LIKE '*" + like + "'";
                case FilterComparisionOperator.DoesNotEndWith: return "(" + name + " IS NULL OR " + asText + " NOT LIKE '*" + like + "')";
                case FilterComparisionOperator.Like: return asText + " LIKE '" + Quote(Convert.ToString(v, CultureInfo.InvariantCulture)) + "'";
                case FilterComparisionOperator.NotLike: return asText + " NOT LIKE '" + Quote(Convert.ToString(v, CultureInfo.InvariantCulture)) + "'";
            }
            if (isNull)
                return c.ComparisionOperator == FilterComparisionOperator.NotEquals ? name + " IS NOT NULL" : c.ComparisionOperator == FilterComparisionOperator.Equals ? name + " IS NULL" : null;
            string op = c.ComparisionOperator == FilterComparisionOperator.Equals ? "=" : c.ComparisionOperator == FilterComparisionOperator.NotEquals ? "<>"
                : c.ComparisionOperator == FilterComparisionOperator.LessThan ? "<" : c.ComparisionOperator == FilterComparisionOperator.LessThanOrEqualTo ? "<="
                : c.ComparisionOperator == FilterComparisionOperator.GreaterThan ? ">" : c.ComparisionOperator == FilterComparisionOperator.GreaterThanOrEqualTo ? ">=" : null;
            if (op == null) return null;
            string literal = Literal(v, col.DataType);
            string expr = literal == null ? asText + " " + op + " '" + Quote(Convert.ToString(v, CultureInfo.InvariantCulture)) + "'" : name + " " + op + " " + literal;
            return op == "<>" ? "(" + name + " IS NULL OR " + expr + ")" : expr;
        }

        private static string Literal(object v, Type type)
        {
            try
            {
                if (type == typeof(string)) return "'" + Quote(Convert.ToString(v, CultureInfo.InvariantCulture)) + "'";
                if (type == typeof(DateTime)) return "#" + Convert.ToDateTime(v, CultureInfo.CurrentCulture).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) + "#";
                if (type == typeof(bool)) return Convert.ToBoolean(v, CultureInfo.CurrentCulture) ? "true" : "false";
                if (type.IsPrimitive || type == typeof(decimal)) return Convert.ToDecimal(v, CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture);
            }
            catch (FormatException) { }
            catch (InvalidCastException) { }
            return null;
        }

        private static string Quote(string s) { return s.Replace("'", "''"); }
        private static string EscapeLike(string s)
        {
            var sb = new System.Text.StringBuilder();
            foreach (char ch in s) { if (ch == '*' || ch == '%' || ch == '[' || ch == ']') sb.Append('[').Append(ch).Append(']'); else if (ch == '\'') sb.Append("''"); else sb.Append(ch); }
            return sb.ToString();
        }

        // ---------------- rows: hiding, selecting, activating, deleting ----------------

        private void ApplyAllRowsHidden()
        {
            if (dataRows.Any(r => r.Hidden)) foreach (var r in dataRows) if (r.Hidden) ApplyRowHidden(r);
        }

        internal void ApplyRowHidden(UltraGridRow row)
        {
            int i = ListIndexOf(row);
            if (i < 0 || i >= View.Rows.Count || View.Rows[i].IsNewRow) return;
            if (View.Rows[i].Visible == !row.Hidden) return;
            var cm = bindingSource == null ? null : (CurrencyManager)BindingContext?[bindingSource];
            try
            {
                if (row.Hidden && View.CurrentCell != null && View.CurrentCell.RowIndex == i) { cm?.SuspendBinding(); View.CurrentCell = null; }
                View.Rows[i].Visible = !row.Hidden;
            }
            catch (InvalidOperationException) { }
            finally { if (cm != null && !cm.IsBindingSuspended) { } else cm?.ResumeBinding(); }
            RefreshSummaries();
        }

        internal void ActivateRow(UltraGridRow row)
        {
            int i = ListIndexOf(row);
            if (i < 0 || i >= View.Rows.Count) return;
            int col = View.CurrentCell?.ColumnIndex ?? -1;
            // The first visible column (Mono's Columns.GetFirstColumn finds none).
            if (col < 0 || !View.Columns[col].Visible) col = View.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).FirstOrDefault()?.Index ?? -1;
            if (col >= 0 && View.Rows[i].Visible) View.CurrentCell = View.Rows[i].Cells[col];
        }

        internal void ActivateCell(UltraGridCell cell)
        {
            int i = ListIndexOf(cell.Row);
            if (i >= 0 && i < View.Rows.Count && cell.Column.ViewColumn != null && cell.Column.ViewColumn.Visible) View.CurrentCell = View.Rows[i].Cells[cell.Column.ViewColumn.Index];
        }

        internal bool IsRowSelected(UltraGridRow row)
        {
            int i = ListIndexOf(row);
            return i >= 0 && i < View.Rows.Count && View.Rows[i].Selected;
        }

        internal void SelectRow(UltraGridRow row, bool value)
        {
            int i = ListIndexOf(row);
            if (i >= 0 && i < View.Rows.Count) View.Rows[i].Selected = value;
        }

        /// <summary>Selected rows: whole rows selected, else the rows of the selected cells.</summary>
        internal List<UltraGridRow> SelectedRowList()
        {
            var idx = View.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).ToList();
            if (idx.Count == 0 && View.SelectionMode == DataGridViewSelectionMode.FullRowSelect) idx = View.SelectedCells.Cast<DataGridViewCell>().Select(c => c.RowIndex).Distinct().ToList();
            return idx.OrderBy(i => i).Select(RowAt).Where(r => r != null).ToList();
        }

        /// <summary>Deletes the rows after BeforeRowsDeleted (which may cancel or keep the prompt).</summary>
        internal bool DeleteRows(UltraGridRow[] toDelete, bool displayPrompt)
        {
            if (toDelete.Length == 0) return false;
            var e = new BeforeRowsDeletedEventArgs(toDelete, displayPrompt);
            BeforeRowsDeleted?.Invoke(this, e);
            if (e.Cancel) return false;
            if (e.DisplayPromptMsg && MessageBox.Show(FindForm(), "You have selected " + toDelete.Length + " row(s) for deletion." + Environment.NewLine + "Choose Yes to delete the row(s) or No to exit.", "Delete Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return false;
            if (View.IsCurrentCellInEditMode) View.CancelEdit();
            foreach (var r in toDelete)
            {
                if (r.ListObject is DataRowView drv) drv.Delete();
                else if (bindingSource != null) { int i = bindingSource.List.IndexOf(r.ListObject); if (i >= 0) bindingSource.RemoveAt(i); }
            }
            AfterRowsDeleted?.Invoke(this, EventArgs.Empty);
            return true;
        }

        private bool MoveTo(int rowIndex, int colIndex)
        {
            if (rowIndex < 0 || rowIndex >= View.Rows.Count || colIndex < 0) return false;
            if (View.IsCurrentCellInEditMode && !View.EndEdit()) return false;
            View.CurrentCell = View.Rows[rowIndex].Cells[colIndex];
            return true;
        }

        private bool MoveBy(int step)
        {
            var cols = View.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
            var c0 = View.CurrentCell;
            int pos = cols.FindIndex(c => c.Index == c0.ColumnIndex) + step;
            int row = c0.RowIndex;
            if (pos >= cols.Count) { pos = 0; row++; }
            if (pos < 0) { pos = cols.Count - 1; row--; }
            return MoveTo(row, cols[pos].Index);
        }

        // ---------------- editing ----------------

        internal bool IsEditing(UltraGridCell cell)
        {
            var c = View.CurrentCell;
            return c != null && View.IsCurrentCellInEditMode && RowAt(c.RowIndex) == cell.Row && ColumnOf(c.ColumnIndex) == cell.Column;
        }

        internal object EditingValue(UltraGridCell cell) { return View.CurrentCell?.EditedFormattedValue; }

        /// <summary>After code set a cell's value: redraw, sum again and raise AfterCellUpdate.</summary>
        internal void OnCellValueSet(UltraGridCell cell)
        {
            InvalidateRow(cell.Row);
            if (!cell.Column.IsBound) View.InvalidateRow(Math.Max(0, ListIndexOf(cell.Row)));
            RefreshSummaries();
            AfterCellUpdate?.Invoke(this, new CellEventArgs(cell));
        }

        // ---------------- summaries ----------------

        /// <summary>Sums again over the shown rows and shows the values in the footer.</summary>
        internal void RefreshSummaries()
        {
            if (binding || View == null) return;
            var band = Band0;
            var settings = band == null ? new List<SummarySettings>() : band.Summaries.Where(s => !s.Hidden && s.SummaryDisplayArea != SummaryDisplayAreas.None).ToList();
            var visibleRows = ListedRows().Where(r => !r.Hidden).ToList();
            var values = new SummaryValuesCollection(settings, visibleRows);
            if (rows != null) rows = null;
            var old = lastSummaries;
            lastSummaries = values;
            FillFooter(values);
            if (SummaryValueChanged != null)
                foreach (var v in values)
                {
                    var prev = old?.FirstOrDefault(o => o.SummarySettings == v.SummarySettings);
                    if (prev == null || !Equals(prev.Value, v.Value)) SummaryValueChanged(this, new SummaryValueChangedEventArgs(v));
                }
        }

        private void BuildFooter()
        {
            footer.Columns.Clear();
            foreach (DataGridViewColumn vc in View.Columns)
                footer.Columns.Add(new DataGridViewTextBoxColumn { Name = vc.Name, Width = vc.Width, Visible = vc.Visible, SortMode = DataGridViewColumnSortMode.NotSortable });
            SyncFooterColumns();
            if (lastSummaries != null) FillFooter(lastSummaries);
        }

        private void SyncFooterColumns()
        {
            if (footer.Columns.Count != View.Columns.Count) return;
            foreach (DataGridViewColumn vc in View.Columns)
            {
                var fc = footer.Columns[vc.Index];
                fc.Visible = vc.Visible;
                fc.Width = vc.Width;
                if (fc.DisplayIndex != vc.DisplayIndex) fc.DisplayIndex = vc.DisplayIndex;
            }
            footer.RowHeadersWidth = View.RowHeadersWidth;
            footer.HorizontalScrollingOffset = View.HorizontalScrollingOffset;
        }

        private void FillFooter(SummaryValuesCollection values)
        {
            if (footer.Columns.Count != View.Columns.Count) BuildFooterColumnsOnly();
            var byColumn = new Dictionary<int, List<SummaryValue>>();
            var visible = View.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
            foreach (var v in values)
            {
                var s = v.SummarySettings;
                var col = s.SummaryPositionColumn ?? s.SourceColumn;
                int index = col?.ViewColumn != null && col.ViewColumn.DataGridView == View && col.ViewColumn.Visible ? col.ViewColumn.Index : -1;
                if (s.SummaryPosition == SummaryPosition.Right || index < 0 && visible.Count > 0) index = visible.Count > 0 ? (s.SummaryPosition == SummaryPosition.Right || index < 0 && s.SummaryPosition != SummaryPosition.Default ? visible.Last().Index : visible.First().Index) : -1;
                if (index < 0) continue;
                List<SummaryValue> l;
                if (!byColumn.TryGetValue(index, out l)) byColumn[index] = l = new List<SummaryValue>();
                l.Add(v);
            }
            int lines = byColumn.Count == 0 ? 0 : byColumn.Values.Max(l => l.Count);
            footer.Rows.Clear();
            if (lines > 0 && footer.Columns.Count > 0)
            {
                footer.Rows.Add(lines);
                foreach (var kv in byColumn)
                    for (int i = 0; i < kv.Value.Count; i++)
                    {
                        var cell = footer.Rows[i].Cells[kv.Key];
                        cell.Value = kv.Value[i].SummaryText;
                        cell.Style.Alignment = DataGridViewContentAlignment.MiddleRight;
                        DisplayLayout.Override.SummaryValueAppearance.ApplyTo(cell.Style, footer.Font);
                        kv.Value[i].SummarySettings.Appearance?.ApplyTo(cell.Style, footer.Font);
                        cell.ToolTipText = kv.Value[i].SummarySettings.ToolTipText ?? "";
                    }
                if (!string.IsNullOrEmpty(Band0?.SummaryFooterCaption) && footer.RowHeadersVisible) footer.Rows[0].HeaderCell.Value = "";
            }
            footer.Height = lines * (footer.RowTemplate.Height + 1) + 2;
            footer.Visible = lines > 0;
            footer.CurrentCell = null;
            footer.ClearSelection();
        }

        private void BuildFooterColumnsOnly()
        {
            footer.Columns.Clear();
            foreach (DataGridViewColumn vc in View.Columns)
                footer.Columns.Add(new DataGridViewTextBoxColumn { Name = vc.Name, Width = vc.Width, Visible = vc.Visible, SortMode = DataGridViewColumnSortMode.NotSortable });
            SyncFooterColumns();
        }

        // ---------------- the view's events ----------------

        private void HookView()
        {
            View.DataError += (s, e) => { e.ThrowException = false; e.Cancel = false; };
            View.CellBeginEdit += (s, e) =>
            {
                var args = new CancelEventArgs();
                BeforeEnterEditMode?.Invoke(this, args);
                e.Cancel = args.Cancel;
            };
            View.CellValueNeeded += (s, e) =>
            {
                var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
                if (r != null && c != null && !c.IsBound) e.Value = r.GetValue(c);
            };
            View.CellValuePushed += (s, e) =>
            {
                var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
                if (r != null && c != null && !c.IsBound) { r.SetValue(c, e.Value); RefreshSummaries(); AfterCellUpdate?.Invoke(this, new CellEventArgs(r.GetCell(c))); }
            };
            View.CellFormatting += OnCellFormatting;
            View.CellParsing += (s, e) =>
            {
                var c = ColumnOf(e.ColumnIndex);
                if (c != null && e.Value is string str && str.Length == 0 && e.DesiredType != typeof(string)) { e.Value = DBNull.Value; e.ParsingApplied = true; }
            };
            View.CellValidating += (s, e) =>
            {
                if (!View.IsCurrentCellInEditMode || BeforeCellUpdate == null) return;
                var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
                if (r == null || c == null || Equals(Convert.ToString(e.FormattedValue), r.GetCell(c).Text)) return;
                var a = new CancelableCellEventArgs(r.GetCell(c));
                BeforeCellUpdate(this, a);
                if (a.Cancel) { View.CancelEdit(); e.Cancel = false; }
            };
            View.CellValueChanged += (s, e) =>
            {
                if (binding || e.RowIndex < 0) return;
                var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
                if (r == null || c == null || !c.IsBound) return;
                settingValue = true;
                try { RefreshSummaries(); AfterCellUpdate?.Invoke(this, new CellEventArgs(r.GetCell(c))); }
                finally { settingValue = false; }
            };
            View.CurrentCellDirtyStateChanged += (s, e) =>
            {
                if (!View.IsCurrentCellDirty) return;
                var cell = ActiveCell;
                if (cell != null) CellChange?.Invoke(this, new CellEventArgs(cell));
                if (View.CurrentCell is DataGridViewCheckBoxCell) View.CommitEdit(DataGridViewDataErrorContexts.Commit);
            };
            View.EditingControlShowing += (s, e) =>
            {
                if (e.Control is TextBox tb) { tb.TextChanged -= OnEditTextChanged; tb.TextChanged += OnEditTextChanged; }
                if (e.Control is ComboBox cb) { cb.DropDownClosed -= OnEditListClosed; cb.DropDownClosed += OnEditListClosed; }
            };
            View.CellClick += (s, e) =>
            {
                var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
                if (r != null && c != null) ClickCell?.Invoke(this, new ClickCellEventArgs(r.GetCell(c)));
            };
            View.CellContentClick += (s, e) =>
            {
                var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
                if (r != null && c != null && View.Columns[e.ColumnIndex] is DataGridViewButtonColumn) ClickCellButton?.Invoke(this, new CellEventArgs(r.GetCell(c)));
            };
            View.CellDoubleClick += (s, e) =>
            {
                var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
                if (r == null) return;
                if (c != null) DoubleClickCell?.Invoke(this, new DoubleClickCellEventArgs(r.GetCell(c)));
                DoubleClickRow?.Invoke(this, new DoubleClickRowEventArgs(r));
            };
            View.CurrentCellChanged += (s, e) =>
            {
                var r = ActiveRow;
                if (r != lastActiveRow) { lastActiveRow = r; if (r != null && !binding) AfterRowActivate?.Invoke(this, EventArgs.Empty); }
            };
            View.RowValidating += (s, e) =>
            {
                if (binding) return;
                var r = RowAt(e.RowIndex);
                if (r == null) return;
                var ce = new CancelEventArgs();
                BeforeRowDeactivate?.Invoke(this, ce);
                if (!ce.Cancel && View.IsCurrentRowDirty && BeforeRowUpdate != null)
                {
                    var re = new CancelableRowEventArgs(r);
                    BeforeRowUpdate(this, re);
                    ce.Cancel = re.Cancel;
                }
                e.Cancel = ce.Cancel;
            };
            View.RowValidated += (s, e) => { var r = RowAt(e.RowIndex); if (r != null && !binding && AfterRowUpdate != null) AfterRowUpdate(this, new RowEventArgs(r)); };
            View.UserAddedRow += (s, e) =>
            {
                var a = new BeforeRowInsertEventArgs(Band0, null);
                BeforeRowInsert?.Invoke(this, a);
                if (a.Cancel) { View.CancelEdit(); bindingSource?.CancelEdit(); }
                else { var r = RowAt(e.Row.Index - 1) ?? RowAt(e.Row.Index); if (r != null) AfterRowInsert?.Invoke(this, new RowEventArgs(r)); }
            };
            View.SelectionChanged += (s, e) => { if (!binding) AfterSelectChange?.Invoke(this, new AfterSelectChangeEventArgs(typeof(UltraGridRow))); };
            View.ColumnHeaderMouseClick += OnHeaderClick;
            View.ColumnWidthChanged += (s, e) => { if (!fitting) { fitWeights[e.Column] = e.Column.Width; FitColumns(); } SyncFooterColumns(); };
            View.Resize += (s, e) => FitColumns();
            View.ColumnStateChanged += (s, e) => FitColumns();
            View.ColumnDisplayIndexChanged += (s, e) => { if (footer.Columns.Count == View.Columns.Count) SyncFooterColumns(); };
            View.ColumnStateChanged += (s, e) => SyncFooterColumns();
            View.Scroll += (s, e) => { if (e.ScrollOrientation == ScrollOrientation.HorizontalScroll) footer.HorizontalScrollingOffset = View.HorizontalScrollingOffset; };
            View.RowHeadersWidthChanged += (s, e) => footer.RowHeadersWidth = View.RowHeadersWidth;
            View.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Delete && !View.IsCurrentCellInEditMode && !View.ReadOnly && AllowsDelete())
                {
                    var sel = SelectedRowList().ToArray();
                    if (sel.Length > 0) { DeleteRows(sel, true); e.Handled = true; }
                }
                if (!e.Handled) OnKeyDown(e);
            };
            View.KeyUp += (s, e) => OnKeyUp(e);
            View.KeyPress += (s, e) => OnKeyPress(e);
            View.MouseDown += (s, e) => { dragStart = e.Button == MouseButtons.Left ? e.Location : Point.Empty; OnMouseDown(Translate(e)); };
            View.MouseUp += (s, e) => { dragStart = Point.Empty; OnMouseUp(Translate(e)); };
            View.MouseMove += (s, e) =>
            {
                OnMouseMove(Translate(e));
                if (dragStart != Point.Empty && e.Button == MouseButtons.Left && SelectionDrag != null
                    && (Math.Abs(e.X - dragStart.X) > SystemInformation.DragSize.Width || Math.Abs(e.Y - dragStart.Y) > SystemInformation.DragSize.Height))
                {
                    dragStart = Point.Empty;
                    if (SelectedRowList().Count > 0) SelectionDrag(this, new CancelEventArgs());
                }
            };
            View.MouseClick += (s, e) => OnMouseClick(Translate(e));
            View.MouseDoubleClick += (s, e) => OnMouseDoubleClick(Translate(e));
            View.Click += (s, e) => OnClick(e);
            View.DoubleClick += (s, e) => OnDoubleClick(e);
            View.DragEnter += (s, e) => OnDragEnter(e);
            View.DragOver += (s, e) => OnDragOver(e);
            View.DragDrop += (s, e) => OnDragDrop(e);
            View.DragLeave += (s, e) => OnDragLeave(e);
            View.Leave += (s, e) => { if (ExitEditModeOnLeave && View.IsCurrentCellInEditMode) View.EndEdit(); if (!UntouchedAddRow()) try { bindingSource?.EndEdit(); } catch (Exception) { } };
        }

        private Point dragStart;

        private MouseEventArgs Translate(MouseEventArgs e) { return new MouseEventArgs(e.Button, e.Clicks, e.X + View.Left, e.Y + View.Top, e.Delta); }

        private bool AllowsDelete()
        {
            var b = Band0?.Override.AllowDelete ?? DefaultableBoolean.Default;
            return (b != DefaultableBoolean.Default ? b : DisplayLayout.Override.AllowDelete) != DefaultableBoolean.False && (bindingSource?.AllowRemove ?? false);
        }

        private void OnEditTextChanged(object sender, EventArgs e)
        {
            var cell = ActiveCell;
            if (cell != null && View.IsCurrentCellInEditMode) CellChange?.Invoke(this, new CellEventArgs(cell));
        }

        private void OnEditListClosed(object sender, EventArgs e)
        {
            var cell = ActiveCell;
            if (cell != null) AfterCellListCloseUp?.Invoke(this, new CellEventArgs(cell));
        }

        protected override void OnContextMenuStripChanged(EventArgs e)
        {
            base.OnContextMenuStripChanged(e);
            View.ContextMenuStrip = ContextMenuStrip;
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            ApplyLayout();
        }

        /// <summary>Header click: sorts (Ctrl adds a column with SortMulti); right click opens the column's filter when filtering is allowed.</summary>
        private void OnHeaderClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            var col = ColumnOf(e.ColumnIndex);
            var band = Band0;
            if (col == null || band == null) return;
            if (e.Button == MouseButtons.Right)
            {
                if (AllowsFiltering(col)) UltraGridFilterUIProviderHost.ShowFilter(this, col, View.PointToScreen(View.GetCellDisplayRectangle(e.ColumnIndex, -1, false).Location + new Size(e.X, e.Y)));
                return;
            }
            if (e.Button != MouseButtons.Left || !col.IsBound) return;
            var action = band.Override.HeaderClickAction != HeaderClickAction.Default ? band.Override.HeaderClickAction : DisplayLayout.Override.HeaderClickAction;
            bool multi = action == HeaderClickAction.SortMulti && (ModifierKeys & Keys.Control) != 0;
            bool desc = band.SortedColumns.Contains(col) && !col.sortDescending;
            if (!multi) band.SortedColumns.List.RemoveAll(c => !c.groupBy && c != col);
            band.SortedColumns.List.Remove(col);
            col.sortDescending = desc;
            band.SortedColumns.List.Add(col);
            ApplySortAndFilter(true);
            AfterSortChange?.Invoke(this, new BandEventArgs(band));
        }

        internal bool AllowsFiltering(UltraGridColumn col)
        {
            if (col.AllowRowFiltering != DefaultableBoolean.Default) return col.AllowRowFiltering == DefaultableBoolean.True;
            var b = Band0?.Override.AllowRowFiltering ?? DefaultableBoolean.Default;
            return (b != DefaultableBoolean.Default ? b : DisplayLayout.Override.AllowRowFiltering) == DefaultableBoolean.True;
        }

        private void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            var r = RowAt(e.RowIndex); var c = ColumnOf(e.ColumnIndex);
            if (r == null || c == null) return;
            if (c.ValueList is ValueList vl && View.Columns[e.ColumnIndex] is DataGridViewTextBoxColumn)
            {
                e.Value = vl.GetText(e.Value);
                e.FormattingApplied = true;
            }
            else if (View.Columns[e.ColumnIndex] is DataGridViewButtonColumn && (e.Value == null || e.Value is DBNull)) e.Value = "";
            var font = e.CellStyle.Font ?? Font;
            r.Appearance.ApplyTo(e.CellStyle, font);
            if (c.ValueBasedAppearance != null)
                foreach (var a in c.ValueBasedAppearance.Matches(r.GetValue(c))) a.ApplyTo(e.CellStyle, font);
            UltraGridCell cell;
            if (r.HasCell(c, out cell))
            {
                cell.Appearance.ApplyTo(e.CellStyle, font);
                if (!string.IsNullOrEmpty(cell.ToolTipText)) View.Rows[e.RowIndex].Cells[e.ColumnIndex].ToolTipText = cell.ToolTipText;
                if (cell.ActivationSet) View.Rows[e.RowIndex].Cells[e.ColumnIndex].ReadOnly = cell.Activation != Activation.AllowEdit;
                if (cell.Editor?.Format != null && e.Value is IFormattable f) { e.Value = f.ToString(cell.Editor.Format, CultureInfo.CurrentCulture); e.FormattingApplied = true; }
            }
        }

        /// <summary>The DataGridView the grid shows its rows in.</summary>
        internal sealed class GridView : DataGridView
        {
            internal GridView(UltraGrid owner) { DoubleBuffered = true; Owner = owner; }
            internal UltraGrid Owner { get; }
            private int moves, target;

            /// <summary>
            /// Keeps the row that the outermost move of the current cell goes to (Mono moves it again from within). Mono stays on a cell
            /// whose edit it can't commit, also when its item has left the list (a reset, a new binding): the move to no cell drops that edit.
            /// Moving within the add row, Mono drops and adds again its pending item, then enters a cell of the row it dropped: the row is
            /// left first, then entered. Leaving for another row a pending new item that has no edit drops it, as Mono would commit it.
            /// </summary>
            protected override bool SetCurrentCellAddressCore(int columnIndex, int rowIndex, bool setAnchorCellAddress, bool validateCurrentCell, bool throughMouseClick)
            {
                if (moves++ == 0) target = rowIndex;
                try
                {
                    if (rowIndex < 0 && IsCurrentCellInEditMode && !EndEdit()) CancelEdit();
                    if (rowIndex >= 0 && rowIndex == CurrentCellAddress.Y && rowIndex == NewRowIndex && columnIndex != CurrentCellAddress.X && !IsCurrentCellInEditMode)
                        base.SetCurrentCellAddressCore(-1, -1, setAnchorCellAddress, validateCurrentCell, false);
                    if (moves == 1 && rowIndex >= 0 && rowIndex != CurrentCellAddress.Y && CurrentCellAddress.Y == NewRowIndex && NewRowIndex >= 0 && Rows[NewRowIndex].DataBoundItem is DataRowView drv && drv.IsNew
                        && !IsCurrentCellDirty && Owner.UntouchedAddRow())
                        CancelEdit();
                    return base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick);
                }
                finally { moves--; }
            }

            /// <summary>
            /// Mono adds a new item whenever its add row becomes current: also while its rows still stand for the list before a reset,
            /// on the way out of the add row to another row, and after a cell of the pending item is committed. The item is added only
            /// when the user moves into the add row of rows in step with the list and no item is pending.
            /// </summary>
            protected override void OnUserAddedRow(DataGridViewRowEventArgs e)
            {
                var bs = Owner.bindingSource;
                if (bs == null || target == e.Row.Index && Rows.Count - 1 == bs.Count && Owner.dataRows.Count == Owner.ListedRows().Count) base.OnUserAddedRow(e);
            }
        }
    }

    /// <summary>Prints the grid's visible columns and rows, page by page.</summary>
    internal sealed class GridPrintDocument : PrintDocument
    {
        private readonly UltraGrid grid;
        private readonly LogicalPageLayoutInfo info;
        private int next;

        internal GridPrintDocument(UltraGrid grid, LogicalPageLayoutInfo info) { this.grid = grid; this.info = info; DocumentName = grid.Text; }

        protected override void OnBeginPrint(PrintEventArgs e) { base.OnBeginPrint(e); next = 0; }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            var g = e.Graphics;
            var area = e.MarginBounds;
            var cols = grid.View.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
            float total = cols.Sum(c => c.Width);
            float scale = total > area.Width ? area.Width / total : 1f;
            using (var font = new Font(grid.Font.FontFamily, Math.Max(5f, grid.Font.SizeInPoints * Math.Max(scale, 0.6f))))
            using (var bold = new Font(font, FontStyle.Bold))
            {
                float y = area.Top, lineH = font.GetHeight(g) + 4;
                if (info != null && !string.IsNullOrEmpty(info.PageHeader))
                {
                    using (var hf = info.PageHeaderAppearance.FontData.ToFont(bold) ?? new Font(bold, FontStyle.Bold))
                    {
                        var fmt = new StringFormat { Alignment = info.PageHeaderAppearance.TextHAlign == HAlign.Center ? StringAlignment.Center : info.PageHeaderAppearance.TextHAlign == HAlign.Right ? StringAlignment.Far : StringAlignment.Near };
                        float h = Math.Max(info.PageHeaderHeight, hf.GetHeight(g) + 4);
                        g.DrawString(info.PageHeader, hf, Brushes.Black, new RectangleF(area.Left, y, area.Width, h), fmt);
                        y += h;
                    }
                }
                float x = area.Left;
                foreach (var c in cols) { g.DrawString(c.HeaderText, bold, Brushes.Black, new RectangleF(x, y, c.Width * scale, lineH)); x += c.Width * scale; }
                y += lineH;
                g.DrawLine(Pens.Black, area.Left, y, area.Left + total * scale, y);
                var rows = grid.Rows.GetFilteredInNonGroupByRows();
                while (next < rows.Length && y + lineH <= area.Bottom)
                {
                    x = area.Left;
                    foreach (var c in cols)
                    {
                        var col = (UltraGridColumn)c.Tag;
                        g.DrawString(rows[next].GetCell(col).Text, font, Brushes.Black, new RectangleF(x, y, c.Width * scale, lineH));
                        x += c.Width * scale;
                    }
                    y += lineH;
                    next++;
                }
                e.HasMorePages = next < rows.Length;
            }
        }
    }
}
