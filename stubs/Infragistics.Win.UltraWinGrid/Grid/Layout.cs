// Stands in for the display layout of Infragistics.Win.UltraWinGrid (UltraGridLayout, UltraGridOverride, GroupByBox, bands, value lists) and its saving to and loading from XML or binary streams.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridLayout
    {
        private AutoFitStyle autoFitStyle;
        private readonly AppearanceSlot appearance;

        public UltraGridLayout() : this(null) { }
        internal UltraGridLayout(UltraGrid grid)
        {
            Grid = grid;
            Bands = new BandsCollection(this);
            BandsSerializer = new BandsSerializerCollection(this);
            appearance = new AppearanceSlot(() => Grid?.ApplyLayout());
            Override = new UltraGridOverride(() => Grid?.ApplyLayout());
        }

        internal UltraGrid Grid { get; }

        public BandsCollection Bands { get; }
        /// <summary>The bands that the designer declares; their columns are matched to the data by key.</summary>
        public BandsSerializerCollection BandsSerializer { get; }
        public UltraGridOverride Override { get; }
        public Appearance Appearance { get { return appearance.Value; } set { appearance.Value = value; } }
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        public ValueListsCollection ValueLists { get; } = new ValueListsCollection();
        public AutoFitStyle AutoFitStyle { get { return autoFitStyle; } set { autoFitStyle = value; Grid?.ApplyLayout(); } }
        public ViewStyle ViewStyle { get; set; }
        public ViewStyleBand ViewStyleBand { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public UIElementBorderStyle BorderStyleCaption { get; set; }
        public DefaultableBoolean CaptionVisible { get { return captionVisible; } set { captionVisible = value; Grid?.ApplyLayout(); } }
        private DefaultableBoolean captionVisible;
        public Appearance CaptionAppearance { get; set; } = new Appearance();
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public int MaxBandDepth { get; set; }
        public bool UseFixedHeaders { get; set; }
        public RowConnectorStyle RowConnectorStyle { get; set; }
        public Color DefaultSelectedBackColor { get; set; }
        public Color DefaultSelectedForeColor { get; set; }

        public UltraGridRow ActiveRow { get { return Grid?.ActiveRow; } set { if (Grid != null) Grid.ActiveRow = value; } }
        public RowsCollection Rows { get { return Grid?.Rows; } }

        public void ClearGroupByColumns()
        {
            foreach (var b in Bands) b.SortedColumns.List.RemoveAll(c => c.groupBy);
            Grid?.ApplySort();
        }

        public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType autoSizeType) { Grid?.AutoResizeColumns(); }
        public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType autoSizeType, AutoResizeColumnWidthOptions options) { Grid?.AutoResizeColumns(); }

        // ---- saving and loading: for each band, each column's key, caption, hidden, width, position and sort, and the column filters when the categories ask for them ----

        public void SaveAsXml(string fileName) { ToXml().Save(fileName); }
        public void SaveAsXml(string fileName, PropertyCategories categories) { ToXml(categories).Save(fileName); }
        public void LoadFromXml(string fileName) { FromXml(XDocument.Load(fileName)); }
        public void LoadFromXml(string fileName, PropertyCategories categories) { FromXml(XDocument.Load(fileName), categories); }

        private XDocument ToXml(PropertyCategories categories = PropertyCategories.None)
        {
            Grid?.ReadColumnOrder();
            var root = new XElement("GridLayout");
            foreach (var b in AllBands())
            {
                var be = new XElement("Band", new XAttribute("key", b.Key ?? ""));
                foreach (var c in b.Columns)
                {
                    var ce = new XElement("Column", new XAttribute("key", c.Key),
                        new XAttribute("hidden", c.Hidden), new XAttribute("width", c.Width),
                        new XAttribute("position", c.Header.VisiblePosition), new XAttribute("unbound", !c.IsBound && c.IsUnbound));
                    if (c.Header.CaptionSet) ce.Add(new XAttribute("caption", c.Header.Caption));
                    if (!string.IsNullOrEmpty(c.Format)) ce.Add(new XAttribute("format", c.Format));
                    int sort = b.SortedColumns.List.IndexOf(c);
                    if (sort >= 0) ce.Add(new XAttribute("sort", sort), new XAttribute("descending", c.sortDescending), new XAttribute("groupBy", c.groupBy));
                    be.Add(ce);
                }
                foreach (var s in b.Summaries)
                    be.Add(new XElement("Summary", new XAttribute("key", s.Key ?? ""), new XAttribute("type", s.SummaryType),
                        new XAttribute("column", s.SourceColumnKey ?? ""), new XAttribute("format", s.DisplayFormat ?? "")));
                if ((categories & PropertyCategories.ColumnFilters) != 0)
                    foreach (var f in b.ColumnFilters.Where(f => f.FilterConditions.Count > 0))
                        be.Add(new XElement("Filter", new XAttribute("column", f.Key), new XAttribute("operator", f.LogicalOperator),
                            f.FilterConditions.Select(c => new XElement("Condition", new XAttribute("operator", c.ComparisionOperator), c.CompareValue == null || c.CompareValue is DBNull ? null
                                : new[] { new XAttribute("type", c.CompareValue.GetType().FullName), new XAttribute("value", Convert.ToString(c.CompareValue, CultureInfo.InvariantCulture)) }))));
                root.Add(be);
            }
            return new XDocument(root);
        }

        private IEnumerable<UltraGridBand> AllBands() { return Bands.Count > 0 ? (IEnumerable<UltraGridBand>)Bands : BandsSerializer; }

        private void FromXml(XDocument doc, PropertyCategories categories = PropertyCategories.None)
        {
            var bands = AllBands().ToList();
            int bi = 0;
            foreach (var be in doc.Root.Elements("Band"))
            {
                string key = (string)be.Attribute("key");
                var band = bands.FirstOrDefault(b => string.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase)) ?? (bi < bands.Count ? bands[bi] : null);
                bi++;
                if (band == null) { band = new UltraGridBand(key, -1); BandsSerializer.Add(band); }
                band.SortedColumns.List.Clear();
                var sorted = new List<Tuple<int, UltraGridColumn>>();
                foreach (var ce in be.Elements("Column"))
                {
                    string ck = (string)ce.Attribute("key");
                    var col = band.Columns.Find(ck);
                    if (col == null)
                    {
                        col = (bool?)ce.Attribute("unbound") == true ? new UltraGridColumn(ck, 0) : new UltraGridColumn(ck) { FromLayout = true };
                        band.Columns.Insert(col);
                    }
                    col.Hidden = (bool)ce.Attribute("hidden");
                    int w = (int)ce.Attribute("width");
                    if (w > 0) col.Width = w;
                    col.Header.VisiblePosition = (int)ce.Attribute("position");
                    if (ce.Attribute("caption") != null) col.Header.Caption = (string)ce.Attribute("caption");
                    if (ce.Attribute("format") != null) col.Format = (string)ce.Attribute("format");
                    if (ce.Attribute("sort") != null)
                    {
                        col.sortDescending = (bool)ce.Attribute("descending");
                        col.groupBy = (bool)ce.Attribute("groupBy");
                        sorted.Add(Tuple.Create((int)ce.Attribute("sort"), col));
                    }
                }
                band.SortedColumns.List.AddRange(sorted.OrderBy(t => t.Item1).Select(t => t.Item2));
                foreach (var se in be.Elements("Summary"))
                {
                    string sk = (string)se.Attribute("key");
                    if (!string.IsNullOrEmpty(sk) && band.Summaries.Exists(sk)) continue;
                    var s = new SummarySettings(sk, (SummaryType)Enum.Parse(typeof(SummaryType), (string)se.Attribute("type")), null, (string)se.Attribute("column"), -1, true, band.Key, 0, SummaryPosition.UseSummaryPositionColumn, null, -1, false);
                    s.DisplayFormat = (string)se.Attribute("format");
                    if (!band.Summaries.List.Any(x => x.SourceColumnKey == s.SourceColumnKey && x.SummaryType == s.SummaryType)) band.Summaries.Insert(s);
                }
                if ((categories & PropertyCategories.ColumnFilters) == 0) continue;
                foreach (var f in band.ColumnFilters) f.FilterConditions.ClearSilently();
                foreach (var fe in be.Elements("Filter"))
                {
                    var f = band.ColumnFilters[(string)fe.Attribute("column")];
                    f.LogicalOperator = (FilterLogicalOperator)Enum.Parse(typeof(FilterLogicalOperator), (string)fe.Attribute("operator"));
                    foreach (var ce in fe.Elements("Condition"))
                        f.FilterConditions.AddSilently(new FilterCondition((FilterComparisionOperator)Enum.Parse(typeof(FilterComparisionOperator), (string)ce.Attribute("operator")),
                            ce.Attribute("type") == null ? null : Convert.ChangeType((string)ce.Attribute("value"), Type.GetType((string)ce.Attribute("type")), CultureInfo.InvariantCulture)));
                }
            }
            Grid?.RebuildColumns();
            Grid?.ApplySort();
        }
    }

    [Flags]
    public enum PropertyCategories { None = 0, Bands = 2, General = 8, ColumnFilters = 512, All = 2047 }

    public class BandsCollection : KeyedCollectionBase<UltraGridBand>
    {
        private readonly UltraGridLayout layout;
        internal BandsCollection(UltraGridLayout layout) { this.layout = layout; }
        internal override string KeyOf(UltraGridBand item) { return item.Key; }

        /// <summary>The band at the index; before the grid is bound, band 0 is an empty band that the binding takes over.</summary>
        public new UltraGridBand this[int index]
        {
            get
            {
                if (index == 0 && List.Count == 0) List.Add(new UltraGridBand("", -1) { Layout = layout });
                return List[index];
            }
        }
        internal void Set(IEnumerable<UltraGridBand> bands)
        {
            List.Clear();
            foreach (var b in bands) { b.Layout = layout; List.Add(b); }
        }
    }

    public class BandsSerializerCollection : KeyedCollectionBase<UltraGridBand>
    {
        private readonly UltraGridLayout layout;
        internal BandsSerializerCollection(UltraGridLayout layout) { this.layout = layout; }
        internal override string KeyOf(UltraGridBand item) { return item.Key; }
        public void Add(UltraGridBand band) { band.Layout = layout; List.Add(band); }
    }

    public class DragDropIndicatorSettings
    {
        public Color Color { get; set; }
        public Image ImageLeft { get; set; }
        public bool ShouldColorizeImage { get; set; }
    }

    public class GroupByBox
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance BandLabelAppearance { get; set; } = new Appearance();
        public Appearance PromptAppearance { get; set; } = new Appearance();
        public UIElementBorderStyle BorderStyle { get; set; }
        public bool Hidden { get; set; }
    }

    public class ValueListsCollection : IEnumerable<ValueList>
    {
        private readonly List<ValueList> list = new List<ValueList>();
        public int Count { get { return list.Count; } }
        public ValueList this[int index] { get { return list[index]; } }
        public ValueList this[string key] { get { return list.First(v => string.Equals(v.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public ValueList Add(string key) { var v = new ValueList { Key = key }; list.Add(v); return v; }
        public void Add(ValueList valueList) { list.Add(valueList); }
        public void Clear() { list.Clear(); }
        public void Remove(string key) { list.RemoveAll(v => string.Equals(v.Key, key, StringComparison.OrdinalIgnoreCase)); }
        public IEnumerator<ValueList> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    /// <summary>Settings of the whole grid or of a band; the stand-in applies editing, adding, deleting, selection and header looks.</summary>
    public class UltraGridOverride
    {
        private readonly Action changed;
        public UltraGridOverride() { }
        internal UltraGridOverride(Action changed) { this.changed = changed; }

        private DefaultableBoolean allowUpdate, allowDelete, rowSelectors;
        private AllowAddNew allowAddNew;
        private CellClickAction cellClickAction;

        public DefaultableBoolean AllowUpdate { get { return allowUpdate; } set { allowUpdate = value; changed?.Invoke(); } }
        public DefaultableBoolean AllowDelete { get { return allowDelete; } set { allowDelete = value; changed?.Invoke(); } }
        public AllowAddNew AllowAddNew { get { return allowAddNew; } set { allowAddNew = value; changed?.Invoke(); } }
        public DefaultableBoolean RowSelectors { get { return rowSelectors; } set { rowSelectors = value; changed?.Invoke(); } }
        public CellClickAction CellClickAction { get { return cellClickAction; } set { cellClickAction = value; changed?.Invoke(); } }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public AllowRowSummaries AllowRowSummaries { get; set; }
        public AllowMultiCellOperation AllowMultiCellOperations { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public SelectType SelectTypeRow { get; set; }
        public SelectType SelectTypeCell { get; set; }
        public UIElementButtonStyle ButtonStyle { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public HeaderStyle HeaderStyle { get; set; }
        public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }
        public RowSelectorNumberStyle RowSelectorNumberStyle { get; set; }
        public RowSizing RowSizing { get; set; }
        public SummaryDisplayAreas SummaryDisplayArea { get; set; }
        public SortComparisonType SortComparisonType { get; set; }
        public object FilterUIProvider { get; set; }
        public int MinRowHeight { get; set; }
        public GroupBySummaryDisplayStyle GroupBySummaryDisplayStyle { get; set; }
        public HeaderPlacement HeaderPlacement { get; set; }
        public TipStyle TipStyleCell { get; set; }
        public RowLayoutSizing AllowRowLayoutCellSizing { get; set; }
        public RowLayoutSizing AllowRowLayoutLabelSizing { get; set; }
        public UIElementBorderStyle BorderStyleHeader { get; set; }
        public UIElementBorderStyle BorderStyleRowSelector { get; set; }
        public int CellPadding { get; set; }
        public DragDropIndicatorSettings DragDropIndicatorSettings { get; } = new DragDropIndicatorSettings();
        public DefaultableBoolean SelectedAppearancesEnabled { get; set; }
        public DefaultableBoolean ShowCalculatingText { get; set; }
        public DefaultableBoolean SummaryFooterCaptionVisible { get; set; }
        public int SummaryFooterSpacingAfter { get; set; }
        public int SummaryFooterSpacingBefore { get; set; }
        public Appearance HotTrackCellAppearance { get; set; } = new Appearance();
        public Appearance HotTrackRowAppearance { get; set; } = new Appearance();
        public Appearance SelectedCellAppearance { get; set; } = new Appearance();
        public Appearance SummaryFooterCaptionAppearance { get; set; } = new Appearance();

        private Appearance activeRowAppearance, activeCellAppearance, cellAppearance, rowAppearance, rowAlternateAppearance, headerAppearance, selectedRowAppearance;
        public Appearance ActiveRowAppearance { get { return activeRowAppearance ?? (activeRowAppearance = Watch(new Appearance(), false)); } set { activeRowAppearance = Watch(value, true); } }
        public Appearance ActiveCellAppearance { get { return activeCellAppearance ?? (activeCellAppearance = Watch(new Appearance(), false)); } set { activeCellAppearance = Watch(value, true); } }
        public Appearance CellAppearance { get { return cellAppearance ?? (cellAppearance = Watch(new Appearance(), false)); } set { cellAppearance = Watch(value, true); } }
        public Appearance RowAppearance { get { return rowAppearance ?? (rowAppearance = Watch(new Appearance(), false)); } set { rowAppearance = Watch(value, true); } }
        public Appearance RowAlternateAppearance { get { return rowAlternateAppearance ?? (rowAlternateAppearance = Watch(new Appearance(), false)); } set { rowAlternateAppearance = Watch(value, true); } }
        public Appearance HeaderAppearance { get { return headerAppearance ?? (headerAppearance = Watch(new Appearance(), false)); } set { headerAppearance = Watch(value, true); } }
        public Appearance SelectedRowAppearance { get { return selectedRowAppearance ?? (selectedRowAppearance = Watch(new Appearance(), false)); } set { selectedRowAppearance = Watch(value, true); } }
        public Appearance CardAreaAppearance { get; set; } = new Appearance();
        public Appearance GroupByRowAppearance { get; set; } = new Appearance();
        public Appearance TemplateAddRowAppearance { get; set; } = new Appearance();
        public Appearance RowSelectorAppearance { get; set; } = new Appearance();
        public Appearance SummaryFooterAppearance { get; set; } = new Appearance();
        public Appearance SummaryValueAppearance { get; set; } = new Appearance();
        public Appearance FilterRowAppearance { get; set; } = new Appearance();
        public Appearance GroupBySummaryValueAppearance { get; set; } = new Appearance();

        private Appearance Watch(Appearance a, bool notify)
        {
            a = a ?? new Appearance();
            if (changed != null) a.Changed += (s, e) => changed();
            if (notify) changed?.Invoke();
            return a;
        }
    }
}
