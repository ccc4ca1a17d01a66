/*
 * Lays out a one-row filter strip as grid columns. There is one column per filter snapshot in
 * Data, an optional "add filter" button, an optional thin separator before the first cross filter,
 * and a trailing spacer column. GetNumberOfColumnsInGrid works out and caches every special column
 * index. GetWidthForColumn, ResolveDataObjectForRow and GetCell all read those cached values, so
 * the count must be recomputed after Data changes and before widths or cells are asked for. Widths
 * come from off-screen measuring cells built in the constructor. Cells take their background from
 * the application theme, the dashboard background or the widget background, and
 * GridViewColSeparatorCell draws the separator as a centered vertical line.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class FiltersGridDSH : CPGridViewSingleRowSingleFieldDataSourceHelper
    {
        /// <summary>
        /// Supplies edit state, the global-filter kind and the snapshot list. The constructor and
        /// GetNumberOfColumnsInGrid call it without a null check, so it must be set.
        /// </summary>
        [WeakAttribute]
        public FiltersInEditModeDelegate FiltersInEditModeDelegate;
        [WeakAttribute]
        public WidgetEditorDelegate WidgetEditorDelegate;
        [WeakAttribute]
        public WidgetViewDelegate DashboardDelegate;
        /// <summary>
        /// GetCell consults this to decide whether a global add cell can be offered at all, through
        /// CanAddDateFilter and CanAddDashboardFilter.
        /// </summary>
        [WeakAttribute]
        public WidgetViewFeaturesDelegate FeaturesDelegate;
        /// <summary>
        /// Used once in the constructor to resolve _theme, and read by FiltersGridViewBase when it
        /// stamps new snapshots. ApplyTheme does not change it.
        /// </summary>
        public string dashboardThemeId;

        /// <summary>
        /// Toggled by EnterEditMode and ExitEditMode. It drives the measuring cell's mode and
        /// ShowAddGlobalFilterCell, while GetNumberOfColumnsInGrid reads the delegate's
        /// IsInEditMode instead.
        /// </summary>
        private bool _isInEditMode;
        /// <summary>
        /// Column count from the last GetNumberOfColumnsInGrid call. The index count - 1 is always
        /// the spacer.
        /// </summary>
        private int _cachedNumColumns;
        /// <summary>
        /// Off-screen cells used only to measure widths. GetCell never returns them.
        /// </summary>
        private FiltersGridCell _tempMeasureCell;
        private CPGridViewCellBase _tempMeasureAddCell;
        private bool _useApplicationTheme;
        private bool _useDashboardBackground;
        private bool _showAddfilterCell;
        private DashboardTheme _theme;
        /// <summary>
        /// Data index of the first cross filter, or -1 when there is none.
        /// </summary>
        private int _firstCrossFilterIndex;
        /// <summary>
        /// Number of non-data columns (add button, separator) placed before the cross filters. It
        /// is subtracted to map later columns back to Data indexes.
        /// </summary>
        private int _extraMiddleCellCount;
        /// <summary>
        /// -1 when no separator column is shown, as is _addButtonIndex when no add button is shown.
        /// </summary>
        private int _crossFiltersSeparatorIndex;
        private int _addButtonIndex;

        private readonly IDataClientFactory dataClientFactory;

        public FiltersGridDSH(IDataClientFactory dataClientFactory, string contextId, CPGridViewColumnDefinition column, string themeId, bool inEditMode,
            bool useApplicationTheme, bool useDashboardBackground,
            FiltersInEditModeDelegate filterDelegate, WidgetEditorDelegate editorDelegate,
            WidgetViewDelegate dbDelegate, WidgetViewFeaturesDelegate ftDelegate) : base(contextId, column)
        {
            this.dataClientFactory = dataClientFactory;

            dashboardThemeId = themeId;
            _useApplicationTheme = useApplicationTheme;
            _useDashboardBackground = useDashboardBackground;
            _isInEditMode = inEditMode;
            FiltersInEditModeDelegate = filterDelegate;
            WidgetEditorDelegate = editorDelegate;
            DashboardDelegate = dbDelegate;
            FeaturesDelegate = ftDelegate;

            // Built with the constructor's edit state. GetWidthForColumn switches its mode on
            // every call to match _isInEditMode.
            _tempMeasureCell = new FiltersGridCell(this.dataClientFactory, ContextId, "temp", inEditMode, FiltersInEditModeDelegate, WidgetEditorDelegate, false);

            _theme = DashboardThemeManager.Manager(ContextId).GetTheme(dashboardThemeId);
            // The measuring add cell is the same kind, with the same label, that GetCell builds
            // for this filter kind, so its measured width fits the real button.
            if (filterDelegate.IsGlobalFilter())
            {
                _tempMeasureAddCell = new RPEditorAddDashboardFilterCell(dataClientFactory, contextId, "temp", null, dbDelegate); ;
                _tempMeasureAddCell.Data = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddGlobalFilter);
            }
            else
            {
                _tempMeasureAddCell = new RPEditorAddVisualizationFilterCell(this.dataClientFactory, contextId, "temp", null, null, filterDelegate, editorDelegate, dbDelegate, ftDelegate);
                _tempMeasureAddCell.Data = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddVisualizationFilter);
            }
        }

        /// <summary>
        /// Only stores the theme. Cells pick up the new colors the next time GetCell returns them.
        /// </summary>
        public void ApplyTheme(DashboardTheme theme)
        {
            _theme = theme;
        }

        /// <summary>
        /// Computes the column layout and caches its indices. It starts from the base count plus
        /// one spacer. It adds an add-button column for a visualization filter inside the editor,
        /// or for a global filter in edit mode outside it. It then adds a separator when anything
        /// precedes the first cross filter. Example: base count 3, add cell shown, first cross
        /// filter at data index 2. That gives the add button at 2, the separator at 3, the cross
        /// filter at column 4 (4 - 2 extra), the spacer at 5, and 6 columns.
        /// </summary>
        public override int GetNumberOfColumnsInGrid()
        {
            // Flags and counters are reset on each call because the delegate's state can change
            // between layouts.
            _showAddfilterCell = false;
            int numColumnsInGrid = base.GetNumberOfColumnsInGrid() + 1;

            _extraMiddleCellCount = 0;

            if (FiltersInEditModeDelegate.IsInsideEditor && !FiltersInEditModeDelegate.IsGlobalFilter())
            {
                _showAddfilterCell = true;
                _extraMiddleCellCount++;
                numColumnsInGrid++;
            }
            else if (FiltersInEditModeDelegate.IsGlobalFilter() && FiltersInEditModeDelegate.IsInEditMode && !FiltersInEditModeDelegate.IsInsideEditor)
            {
                _showAddfilterCell = true;
                _extraMiddleCellCount++;
                numColumnsInGrid++;
            }

            // Reads Data, so Data must be assigned before counting.
            _firstCrossFilterIndex = this.GetFirstCrossFilterIndex();

            _addButtonIndex = -1;

            if (_showAddfilterCell)
            {
                // With no cross filter, the button goes just before the spacer (numColumnsInGrid -
                // 2, since the spacer is already counted). Otherwise it takes the first cross
                // filter's slot and pushes the cross filters right.
                _addButtonIndex = _firstCrossFilterIndex == -1 ? numColumnsInGrid - 2 : _firstCrossFilterIndex;
            }

            _crossFiltersSeparatorIndex = -1;

            // No separator when the first cross filter is at index 0 with no add button, since
            // nothing would be on its left. With the add button, the separator follows it (index +
            // 1).
            if ((_firstCrossFilterIndex > 0) ||
                (_firstCrossFilterIndex == 0 && _showAddfilterCell))
            {
                _crossFiltersSeparatorIndex = _firstCrossFilterIndex + (_showAddfilterCell != false ? 1 : 0);
                _extraMiddleCellCount++;
                numColumnsInGrid++;
            }

            _cachedNumColumns = numColumnsInGrid;

            return numColumnsInGrid;
        }

        /// <summary>
        /// Columns before the first cross filter map one-to-one to Data, and later ones skip the
        /// add and separator columns. This is only valid for filter columns, so callers test the
        /// special indexes first.
        /// </summary>
        private FilterInfoSnapshot FilterInfoForColumnIndex(int columnIndex)
        {
            int index;
            if (_firstCrossFilterIndex == -1 || columnIndex < _firstCrossFilterIndex)
            {
                index = columnIndex;
            }
            else
            {
                index = columnIndex - _extraMiddleCellCount;
            }
            return (FilterInfoSnapshot)Data[index];
        }

        public override CPColumnWidth GetWidthForColumn(int columnIndex)
        {
            if (columnIndex == _cachedNumColumns - 1) // this is the spacer column
            {
                return CPColumnWidth.CreateWithPercentWidth(1, 0);
            }

            if (_showAddfilterCell && columnIndex == _addButtonIndex)
            {
                // Re-measured on every call from the measuring add cell, whose label was set in
                // the constructor.
                _tempMeasureAddCell.CalculateSizeToFit();
                return CPColumnWidth.CreateWithFixedWidth(_tempMeasureAddCell.GetCalculatedWidth());
            }

            if (columnIndex == _crossFiltersSeparatorIndex)
            {
                // One density-scaled unit, matching the line width GridViewColSeparatorCell draws.
                return CPColumnWidth.CreateWithFixedWidth(NativeUIUtility.Utility().Densify(1));
            }

            var info = FilterInfoForColumnIndex(columnIndex);

            // One measuring cell is shared by all columns, so its mode and data are reset before
            // each measurement.
            if (_isInEditMode)
            {
                _tempMeasureCell.EnterEditMode();
            }
            else
            {
                _tempMeasureCell.ExitEditMode();
            }

            _tempMeasureCell.Data = (object)info;
            _tempMeasureCell.CalculateSizeToFit();
            return CPColumnWidth.CreateWithFixedWidth(_tempMeasureCell.GetCalculatedWidth());
        }

        /// <summary>
        /// Returns the marker "addButton" for the add column, "|" for the separator, and otherwise
        /// the snapshot. If neither add-cell property holds, the add index falls through to the
        /// snapshot lookup.
        /// </summary>
        public override object ResolveDataObjectForRow(CPCellPath path)
        {
            if (path.ColumnIndex == _addButtonIndex)
            {
                if (ShowAddVizFilterCell || ShowAddGlobalFilterCell)
                {
                    return "addButton";
                }
            }

            if (path.ColumnIndex == _crossFiltersSeparatorIndex)
            {
                return "|";
            }

            return FilterInfoForColumnIndex(path.ColumnIndex);
        }

        /// <summary>
        /// True only with this helper's own edit flag on, outside the editor, for a global filter.
        /// </summary>
        private bool ShowAddGlobalFilterCell
        {
            get
            {
                return (_isInEditMode && !FiltersInEditModeDelegate.IsInsideEditor && FiltersInEditModeDelegate.IsGlobalFilter());
            }
        }

        /// <summary>
        /// True inside the editor for a non-global filter, whatever the edit state.
        /// </summary>
        private bool ShowAddVizFilterCell
        {
            get
            {
                return (FiltersInEditModeDelegate.IsInsideEditor && !FiltersInEditModeDelegate.IsGlobalFilter());
            }
        }

        /// <summary>
        /// Special columns are checked in order: add button, spacer, separator. Everything else is
        /// a filter cell.
        /// </summary>
        public override  CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            if (path.ColumnIndex == _addButtonIndex)
            {
                if (ShowAddVizFilterCell || ShowAddGlobalFilterCell)
                {

                    CPGridViewCellBase addItemCell = null;
                    if (FiltersInEditModeDelegate.IsGlobalFilter())
                    {
                        // Searches the snapshots for the main date global filter. Once it is
                        // found, the flag stays true.
                        bool hasMainDateFilter = false;
                        var snapshots = FiltersInEditModeDelegate.GetSnapshotList();

                        for (int i = 0; i < snapshots.Count; i++)
                        {
                            if (!hasMainDateFilter && snapshots[i] is GlobalFilterSnapshot)
                            {
                                hasMainDateFilter = (((GlobalFilterSnapshot)snapshots[i]).filter).Id == DateGlobalFilter.MainDateGlobalFilterId;
                            }
                        }

                        // Returns null (no cell) only when no dashboard filter can be added and a
                        // date filter is ruled out. A date filter is ruled out when the main date
                        // filter already exists or the feature is off.
                        if (hasMainDateFilter || !FeaturesDelegate.CanAddDateFilter())
                        {
                            if (!FeaturesDelegate.CanAddDashboardFilter())
                            {
                                return addItemCell;
                            }
                        }

                        // Cells are recycled by identifier. A new one is built, and its label set,
                        // only when none is queued.
                        addItemCell = gridView.DequeueReusableCellWithIdentifier("addGlobalFilterCell");
                        if (addItemCell == null)
                        {
                            // Tapping opens the global filter picker on the cell that is passed
                            // in.
                            addItemCell = new RPEditorAddDashboardFilterCell(dataClientFactory, ContextId, "addGlobalFilterCell", new ObjectBlock((obj) =>
                             {
                                 ((RPEditorAddDashboardFilterCell)(obj)).ShowGlobalFilterPicker();
                             }), DashboardDelegate);
                            addItemCell.Data = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddGlobalFilter);
                        }
                        // The global add cell uses the application or widget background, never the
                        // dashboard background, unlike the visualization add cell and the spacer.
                        if (_useApplicationTheme)
                        {
                            addItemCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                        }
                        else
                        {
                            addItemCell.SetBackgroundColor(_theme.ResolveNativeColor(_theme.WidgetBackgroundColor));
                        }
                    }
                    else
                    {
                        addItemCell = gridView.DequeueReusableCellWithIdentifier("addVizFilterCell");
                        if (addItemCell == null)
                        {
                            // The first action block does nothing. The second opens the list of
                            // available filter fields on the tapped cell.
                            addItemCell = new RPEditorAddVisualizationFilterCell(dataClientFactory, ContextId, "addVizFilterCell", new ObjectBlock((obj) =>
                            {
                                return;
                            }), new ObjectBlock((obj) =>
                            {
                                ((RPEditorAddVisualizationFilterCell)(obj)).ShowAvailableFilterFields();
                            }), FiltersInEditModeDelegate, WidgetEditorDelegate, DashboardDelegate, FeaturesDelegate);
                            addItemCell.Data = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddVisualizationFilter);
                        }

                        UIUtility.SetAccessibilityName(addItemCell, "addCell_VIZ_FILTER");

                        // Application theme first, then dashboard background, then widget
                        // background. The spacer and FiltersGridViewBase use the same order.
                        if (_useApplicationTheme == true)
                        {
                            addItemCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                        }
                        else if (_useDashboardBackground == true)
                        {
                            addItemCell.SetBackgroundColor(_theme.ResolveNativeColor(_theme.DashboardBackgroundColor));
                        }
                        else
                        {
                            addItemCell.SetBackgroundColor(_theme.ResolveNativeColor(_theme.WidgetBackgroundColor));
                        }
                    }

                    return addItemCell;
                }
            }

            if (path.ColumnIndex == _cachedNumColumns - 1)
            {
                // The spacer is a plain recycled cell that only carries the background color.
                var res = gridView.DequeueReusableCellWithIdentifier("spacer");
                if (res == null)
                {
                    res = new CPGridViewCellBase(ContextId, "spacer");
                }

                if (_useApplicationTheme == true)
                {
                    res.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                }
                else if (_useDashboardBackground == true)
                {
                    res.SetBackgroundColor(_theme.ResolveNativeColor(_theme.DashboardBackgroundColor));
                }
                else
                {
                    res.SetBackgroundColor(_theme.ResolveNativeColor(_theme.WidgetBackgroundColor));
                }

                return res;
            }

            if (path.ColumnIndex == _crossFiltersSeparatorIndex)
            {
                // Separator cells are recycled under the shared CELL_ID_SECTION_SEPARATOR
                // identifier.
                var res = gridView.DequeueReusableCellWithIdentifier(CELL_ID_SECTION_SEPARATOR);
                if (res == null)
                {
                    res = new GridViewColSeparatorCell(ContextId, CELL_ID_SECTION_SEPARATOR);
                }

                return res;
            }

            // Remaining columns are filter columns, which the base helper supplies and recycles.
            return (FiltersGridCell)base.GetCell(gridView, path);
        }

        private const string CELL_ID_SECTION_SEPARATOR = "section-separator";

        /// <summary>
        /// Scans Data in order for the first GlobalFilterSnapshot whose filter is a cross filter,
        /// and returns -1 if none is found. FilterInfoForColumnIndex treats every item from this
        /// position onward as lying after the middle cells.
        /// </summary>
        private int GetFirstCrossFilterIndex()
        {
            for (var i = 0; i < Data.Count; i++)
            {
                object item = Data[i];
                if (item is GlobalFilterSnapshot)
                {
                    var globalfilterSnapshot = (GlobalFilterSnapshot)item;
                    if (globalfilterSnapshot.filter.IsCrossFilter)
                    {
                        return i;
                    }
                }
            }
            return -1;
        }

        /// <summary>
        /// Only affects measurement and ShowAddGlobalFilterCell. The owner redraws the grid
        /// afterwards.
        /// </summary>
        public void EnterEditMode()
        {
            _isInEditMode = true;
        }

        public void ExitEditMode()
        {
            _isInEditMode = false;
        }
    }

    /// <summary>
    /// Column separator drawn as a thin vertical line in the theme's foreground color.
    /// </summary>
    internal class GridViewColSeparatorCell : CPGridViewRowSeparatorCell
    {
        private readonly CPViewBase _separator;

        public GridViewColSeparatorCell(string contextId, string identifier) :
        base(contextId, identifier)
        {

            _separator = new CPViewBase(ContextId);
            var color = CurrentTheme.ForegroundColor.Native;
            _separator.SetBackgroundColor(color);
            this.AddSubview(_separator);
        }

        /// <summary>
        /// Centers a line one density unit wide and Padding30 tall, at divider opacity. Example: w
        /// = 11, h = 40, Padding30 = 30 and a unit of 1 give x = 5, y = 5, size 1 by 30.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            var padding = this.CurrentTheme.Padding30;
            var lineHeight = NativeUIUtility.Utility().Densify(1);
            this.MeasureView(_separator, (w - lineHeight) / 2, (h / 2) - (padding / 2), lineHeight, padding, this.CurrentTheme.DividerOpacity);
        }
    }
}
