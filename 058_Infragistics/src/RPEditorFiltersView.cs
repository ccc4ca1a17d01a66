/*
 * Lists a widget's filters in a sectioned grid. When the widget updates, ResolveFilters turns its
 * data spec into filter wrappers and gives them to RPEditorFiltersDSH, which groups them into
 * sections. The view is also the grid's cell setup delegate: CreateCell makes plain item cells,
 * and CellDataSet fills each one with its wrapper's Name.
 */
using Infragistics.Reveal.Core;

namespace Infragistics
{
    /// <summary>
    /// Provides a widget properties editor view.
    /// </summary>
    public class RPEditorFiltersView : RPEditorViewBase, CPGridViewCellSetupDelegate
    {
        private CPGridView _gridView;
        private RPEditorFiltersDSH _dsh;
        private CPList _filters;

        /// <summary>
        /// Constructor for this view.
        /// </summary>
        /// <param name="contextId">Mobile context.</param>
        public RPEditorFiltersView(IDataClientFactory dataClientFactory, string contextId, WidgetEditorDelegate editorDelegate) :
            base(dataClientFactory, contextId, editorDelegate, null, false)
        {
            _filters = new CPList();
            _gridView = new CPGridView(ContextId);
            _gridView.HeaderHeight = 0;
            // The column header is hidden, and rows and section headers both take the large item
            // guide's height.
            _gridView.RowHeight = _gridView.SectionHeaderHeight = CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleLarge).Height;

            AddSubview(_gridView);

            // Passing this view as the cell setup delegate routes cell callbacks such as
            // CellDataSet here.
            _dsh = new RPEditorFiltersDSH(new CPGridViewColumnDefinition(ContextId, this, i => CreateCell(i)));
            _gridView.SetDataSource(_dsh);
        }

        private CPGridViewCellBase CreateCell(string i)
        {
            return new CPGridViewItemCell(ContextId, CPTheme.ItemGuideStyleLarge, i);
        }

        /// <summary>
        /// The grid is refreshed only when a widget proxy exists; otherwise the helper keeps its
        /// previous data.
        /// </summary>
        public override void WidgetUpdated(bool hardReload)
        {
            base.WidgetUpdated(hardReload);

            _filters.Clear();
            if (WidgetProxy != null)
            {
                CPList filters = ResolveFilters();

                _dsh.Data = filters;

                _gridView.UpdateData(true);
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_gridView,0, 0, w, h);
        }

        public override string Title
        {
            get
            {
                return "Filters";
            }
        }

        /// <summary>
        /// Wrappers are built in this order: each data spec binding becomes a global filter
        /// wrapper, then either tabular fields or XMLA dimension filters are added. Example:
        /// tabular fields A with a filter, B with only a quick filter and C with neither give
        /// wrappers for A and B, with B flagged as having a quick filter.
        /// </summary>
        public CPList ResolveFilters()
        {
            CPList filters = new CPList();
            ReportPlus.DashboardModel.DataSpec spec = WidgetProxy.Widget.DataSpec;

            if (spec.Bindings != null)
            {
                int len = spec.Bindings.Bindings.Count;
                for (int i = 0; i < len; i++)
                {
                    ReportPlus.DashboardModel.Binding b = spec.Bindings.Bindings[i];
                    filters.Add(new RPEditorGlobalFilterWrapper(b));
                }
            }

            if (spec is ReportPlus.DashboardModel.TabularDataSpec)
            {
                ReportPlus.DashboardModel.TabularDataSpec tds = (ReportPlus.DashboardModel.TabularDataSpec)spec;
                // The dictionary serves as a set of quick-filter field names, so duplicate names
                // collapse into one entry.
                CPDictionary dict = new CPDictionary();
                int len = tds.QuickFilters.Count;
                for (int i = 0; i < len; i++)
                {
                    ReportPlus.DashboardModel.QuickFilter qf = tds.QuickFilters[i];
                    dict[qf.FieldName] = qf.FieldName;
                }

                len = tds.Fields.Count;
                for (int i = 0; i < len; i++)
                {
                    ReportPlus.DashboardModel.Field fld = tds.Fields[i];
                    bool hasQuickFilter = dict.ContainsKey(fld.FieldName);
                    if (fld.Filter != null || hasQuickFilter)
                    {
                        filters.Add(new RPEditorFieldFilterWrapper(fld, hasQuickFilter));
                    }
                }
            }
            else if (spec is ReportPlus.DashboardModel.XmlaDataSpec)
            {
                ReportPlus.DashboardModel.XmlaDataSpec xmlaSpec = (ReportPlus.DashboardModel.XmlaDataSpec)spec;
                int len = xmlaSpec.Filters.Count;
                for (int i = 0; i < len; i++)
                {
                    ReportPlus.DashboardModel.XmlaDimensionElement dim = xmlaSpec.Filters[i];
                    filters.Add(new RPEditorXMLAFilterWrapper(dim));
                }
            }
            return filters;
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            // no-op
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <summary>
        /// The cell's Data must be an RPEditorFilterWrapper, as the resolved filter list holds, or
        /// the cast fails.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase c)
        {
            CPGridViewItemCell cell = (CPGridViewItemCell)c;

            RPEditorFilterWrapper w = (RPEditorFilterWrapper)c.Data;
            cell.TextLabel.SetText(w.Name);
            cell.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
        }
    }
}
