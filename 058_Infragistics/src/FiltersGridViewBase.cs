/*
 * Hosts a one-row CPGridView of filter cells and acts as the FiltersInEditModeDelegate and cell
 * setup delegate for its FiltersGridDSH and cells. The constructor wires up the data source
 * helper, the grid and its look, then builds FilterSnapshotList. CreateFilterSnapshotList makes
 * one snapshot per item through virtual hooks (CreateSnapshot, SetupSnapshot, LoadsDataOnCreation,
 * GetFilterDataAsync, UpdateFiltersRangeText), and UpdateGrid hands the list to the helper and
 * reloads the grid. ApplyFilters swaps in a changed snapshot and lets ProcessCascadingChange
 * report further changed snapshots. It then merges the affected widgets without duplicates and
 * reports them through the ApplyFiltersBlock. Most hooks here are empty or return defaults.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class FiltersGridViewBase : CPViewBase, CPGridViewCellSetupDelegate, FiltersInEditModeDelegate
    {
        [WeakAttribute]
        protected IDashboardDocument Dashboard;
        [WeakAttribute]
        protected Widget Widget;
        [WeakAttribute]
        protected WidgetViewDelegate DashboardDelegate;
        [WeakAttribute]
        protected WidgetEditorDelegate WidgetEditorDelegate;

        protected CPGridView Grid;
        /// <summary>
        /// Data source for Grid. It receives FilterSnapshotList as its Data in UpdateGrid.
        /// </summary>
        protected FiltersGridDSH Dsh;
        /// <summary>
        /// Replaced by a new list on every CreateFilterSnapshotList. Each snapshot's filterIndex is
        /// its position at creation.
        /// </summary>
        protected CPList FilterSnapshotList;
        protected int FilterDataRequestCounter;
        /// <summary>
        /// Called at the end of ApplyFilters when not null.
        /// </summary>
        private ApplyFiltersBlock _filterApplied;

        private bool _useApplicationTheme;
        private bool _useDashboardBackground;
        private readonly bool _isInsideWidget;
        /// <summary>
        /// Set to the first cell CreateCell builds and not replaced afterwards.
        /// </summary>
        protected FiltersGridCell _firstCell;

        protected DatasourceUIMetadata _uiMetadata;

        private readonly IDataClientFactory dataClientFactory;

        /// <summary>
        /// Item count that CreateFilterSnapshotList builds from. It is zero here, so this class
        /// itself creates no snapshots.
        /// </summary>
        public virtual int NumberOfItemsInGrid
        {
            get { return 0; }
        }

        public FiltersGridViewBase(IDataClientFactory dataClientFactory, string contextId, IDashboardDocument db, Widget w, DatasourceUIMetadata uiMetadata, WidgetEditorDelegate editorDelegate, WidgetViewDelegate dbDelegate, WidgetViewFeaturesDelegate ftDelegate, ApplyFiltersBlock filterAppliedBlock, bool inEditMode, bool insideEditor, bool useApplicationTheme, bool useDashboardBackground, bool isInsideWidget)
            : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;

            Dashboard = db;
            Widget = w;
            DashboardDelegate = dbDelegate;
            WidgetEditorDelegate = editorDelegate;

            IsInEditMode = inEditMode;
            IsInsideEditor = insideEditor;
            FilterDataRequestCounter = 0;
            _filterApplied = filterAppliedBlock;

            _useApplicationTheme = useApplicationTheme;
            _useDashboardBackground = useDashboardBackground;
            _isInsideWidget = isInsideWidget;

            // Without metadata passed in, falls back to the editor's widget proxy. It stays null
            // if neither is available.
            if (uiMetadata == null)
            {
                if (editorDelegate != null && editorDelegate.GetWidgetProxy() != null)
                {
                    _uiMetadata = editorDelegate.GetWidgetProxy().WidgetDatasourceUIMetadata;
                }
            }
            else
            {
                _uiMetadata = uiMetadata;
            }

            // The helper is created before the grid. Its column definition builds filter cells
            // through CreateCell, and this view is passed as the filter delegate. db must be
            // non-null because its ThemeId is read here.
            Dsh = new FiltersGridDSH(dataClientFactory, ContextId, new CPGridViewColumnDefinition(ContextId, this,
                new CreateNewCellBlock((id) =>
                {
                    return this.CreateCell(id);
                })), db.ThemeId, inEditMode, _useApplicationTheme, _useDashboardBackground, this, editorDelegate, dbDelegate, ftDelegate);

            Grid = new CPGridView(ContextId);
            // Reads Dashboard for its theme, so Dashboard is assigned before this call.
            SetupGridAppearance();
            Grid.SetDataSource(Dsh);
            this.AddSubview(Grid);

            // Comes last because it ends in UpdateGrid, which needs both Dsh and Grid.
            CreateFilterSnapshotList(false);
        }

        /// <summary>
        /// Leading column spacing plus each column's width and trailing spacing. Calling
        /// GetNumberOfColumnsInGrid first also refreshes the helper's cached indices. Example: two
        /// columns of 40 and 60 with spacing 5 give 5 + 45 + 65 = 115.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            var width = Grid.ColumnSpacing;
            var columnsCount = Dsh.GetNumberOfColumnsInGrid();
            for (int i = 0; i < columnsCount; i++)
            {
                width += Dsh.GetWidthForColumn(i).Value + Grid.ColumnSpacing;
            }
            return width;
        }

        /// <summary>
        /// Cell factory for the grid's column definition. Every filter cell gets this view as its
        /// delegate and the current edit state.
        /// </summary>
        private CPGridViewCellBase CreateCell(string i)
        {
            var cell = new FiltersGridCell(dataClientFactory, ContextId, i, IsInEditMode, this, WidgetEditorDelegate, _isInsideWidget);
            if (_firstCell == null)
            {
                _firstCell = cell;
            }

            return cell;
        }

        /// <summary>
        /// Rebuilds only for a different dashboard instance or when forced. DashboardChanged runs
        /// before the rebuild, so subclasses see the new dashboard first.
        /// </summary>
        public void SetDashboard(IDashboardDocument db, bool force)
        {
            if (Dashboard != db || force)
            {
                Dashboard = db;
                DashboardChanged();

                CreateFilterSnapshotList(false);
            }
        }

        protected virtual void DashboardChanged()
        {

        }

        /// <summary>
        /// Zero header height, row spacing and row separators keep the grid to one plain row.
        /// Vertical bounce is off and horizontal bounce is on.
        /// </summary>
        protected virtual void SetupGridAppearance()
        {
            SetGridBackgroundColor(DashboardThemeManager.Manager(ContextId).GetTheme(Dashboard.ThemeId));
            Grid.HeaderHeight = 0;
            Grid.RowSeparatorHeight = 0;
            Grid.RowSpacing = 0;
            Grid.ColumnSpacing = NativeUIUtility.Utility().Densify(5);
            Grid.SetScrollBarVisiblitity(true, false);
            Grid.AlwaysBounceVertical = false;
            Grid.AlwaysBounceHorizontal = true;
        }

        /// <summary>
        /// Application theme first, then dashboard background, then widget background, the same
        /// order FiltersGridDSH uses for its cells.
        /// </summary>
        private void SetGridBackgroundColor(DashboardTheme theme)
        {
            if (_useApplicationTheme == true)
            {
                Grid.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            }
            else if (_useDashboardBackground == true)
            {
                Grid.SetBackgroundColor(theme.ResolveNativeColor(theme.DashboardBackgroundColor));
            }
            else
            {
                Grid.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));
            }
        }

        /// <summary>
        /// Rebuilds the snapshots without forcing data requests, then redraws.
        /// </summary>
        public virtual void Refresh()
        {
            CreateFilterSnapshotList(false);
            UpdateGrid();
        }

        /// <summary>
        /// With refresh true, every snapshot requests data, including those that would not load on
        /// creation.
        /// </summary>
        public void Reload(bool refresh)
        {
            CreateFilterSnapshotList(refresh);
            UpdateGrid();
        }

        /// <summary>
        /// Reuses the existing snapshots. Each is reset, then either reloaded or given updated
        /// range text. Here refresh is only passed to the request and does not force loading, and
        /// the grid is not redrawn.
        /// </summary>
        public void UpdateData(bool refresh)
        {
            var snapshots = GetSnapshotList();

            for (int i = 0, count = snapshots.Count; i < count; i++)
            {
                var snapshot = (FilterInfoSnapshot)snapshots[i];
                snapshot.ResetValues();

                if (LoadsDataOnCreation(snapshot))
                {
                    GetFilterDataAsync(snapshot, refresh, null);
                }
                else
                {
                    UpdateFiltersRangeText(snapshot);
                }
            }
        }

        public virtual void ApplyThemeById(string themeId)
        {
            var theme = DashboardThemeManager.Manager(ContextId).GetTheme(themeId);
            this.ApplyTheme(theme);
        }

        /// <summary>
        /// Stamps the theme on every snapshot and passes it to the helper. It then reloads the grid
        /// so cells are handed out again with the new colors.
        /// </summary>
        public virtual void ApplyTheme(DashboardTheme theme)
        {
            this.SetGridBackgroundColor(theme);

            for (int i = 0; i < FilterSnapshotList.Count; i++)
            {
                FilterInfoSnapshot snapshot = (FilterInfoSnapshot)FilterSnapshotList[i];
                snapshot.themeId = theme.ThemeId;
                snapshot.useApplicationTheme = _useApplicationTheme;
                snapshot.useDashboardBackground = _useDashboardBackground;
            }

            Dsh.ApplyTheme(theme);
            Grid.UpdateData(true);
        }

        public virtual bool IsGlobalFilter()
        {
            return false;
        }

        /// <summary>
        /// Read by the helper and the cells through FiltersInEditModeDelegate.
        /// </summary>
        public bool IsInEditMode { get; set; }

        public bool IsInsideEditor { get; set; }

        public Widget GetCurrentWidget()
        {
            return Widget;
        }

        public IDashboardDocument GetCurrentDashboard()
        {
            return Dashboard;
        }

        public CPList GetSnapshotList()
        {
            return FilterSnapshotList;
        }

        public virtual void CreateFilterSnapshotList(bool refresh)
        {
            FilterSnapshotList = new CPList();

            var count = NumberOfItemsInGrid;
            // Outside edit mode, and for a global filter inside the editor, the view hides when
            // there are no items. Otherwise it stays visible even when empty.
            if (IsInEditMode == false || (IsGlobalFilter() && IsInsideEditor))
            {
                IsHidden = (count == 0);
            }
            else
            {
                IsHidden = false;
            }

            // In edit mode outside the editor, one item fewer becomes a snapshot:
            // NumberOfItemsInGrid 3 yields 2. A count of 0 becomes -1 and the loop does not run.
            if (IsInEditMode == true && IsInsideEditor == false)
            {
                count--;
            }

            for (int i = 0; i < count; i++)
            {
                var snapshot = CreateSnapshot(i);
                // Added to the list before it is filled in. filterIndex = i equals its list
                // position, which UpdateSnapshot uses to write it back.
                FilterSnapshotList.Add(snapshot);
                snapshot.dashboard = Dashboard;
                snapshot.widget = Widget;
                snapshot.showSelectedItemsOnly = false;
                snapshot.isDynamic = true;
                snapshot.filterIndex = i;
                snapshot.themeId = Dsh.dashboardThemeId;
                snapshot.useApplicationTheme = _useApplicationTheme;
                snapshot.useDashboardBackground = _useDashboardBackground;
                snapshot.filterRangeText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoSelection);

                this.SetupSnapshot(snapshot);

                // A refresh loads every snapshot. Otherwise only those the subclass marks as
                // loading on creation are loaded, and the rest just get range text.
                if (LoadsDataOnCreation(snapshot) || refresh)
                {
                    GetFilterDataAsync(snapshot, refresh, null);
                }
                else
                {
                    UpdateFiltersRangeText(snapshot);
                }
            }

            UpdateGrid();
        }

        protected virtual bool LoadsDataOnCreation(FilterInfoSnapshot snapshot)
        {
            return true;
        }

        protected virtual void SetupSnapshot(FilterInfoSnapshot snapshot)
        {
        }

        protected virtual FilterInfoSnapshot CreateSnapshot(int index)
        {
            return new FilterInfoSnapshot();
        }

        /// <summary>
        /// Data-loading hooks for subclasses. They do nothing here.
        /// </summary>
        protected virtual void GetFilterDataAsync(FilterInfoSnapshot snapshot, bool refresh, ObjectBlock continuationBlock)
        {
        }

        protected virtual void FilterDataReady(BaseDataResult result, FilterInfoSnapshot snapshot)
        {
        }

        protected virtual void FilterDataError(object error)
        {
        }

        protected virtual void FilterSelectedPathsReady(object result, FilterInfoSnapshot snapshotBase)
        {
        }

        protected virtual void FilterSelectedPathsError(object error)
        {
        }

        /// <summary>
        /// By default, just redraws the grid.
        /// </summary>
        protected virtual void AllFiltersReady()
        {
            UpdateGrid();
        }

        /// <summary>
        /// Range text is refreshed for every snapshot before the list is handed over.
        /// InvalidateData followed by Grid.UpdateData reloads the cells.
        /// </summary>
        public virtual void UpdateGrid()
        {
            for (int i = 0; i < FilterSnapshotList.Count; i++)
            {
                this.UpdateFiltersRangeText((FilterInfoSnapshot)FilterSnapshotList[i]);
            }

            Dsh.Data = FilterSnapshotList;
            Dsh.InvalidateData();
            Grid.UpdateData(true);
        }

        /// <summary>
        /// Removal goes through FiltersUtility. The grid is not redrawn here.
        /// </summary>
        public virtual void RemoveSnapshot(FilterInfoSnapshot snapshot)
        {
            FiltersUtility.Utility(ContextId).RemoveSnapshot(snapshot, FilterSnapshotList);
        }

        public virtual void InsertSnapshot(int index, FilterInfoSnapshot snapshot)
        {
            FilterSnapshotList.Insert(index, snapshot);
        }

        /// <summary>
        /// Writes back at filterIndex, which must still match the list position. Like AddSnapshot,
        /// it does not redraw, and continuationBlock must be non-null because it is called with
        /// null.
        /// </summary>
        public virtual void UpdateSnapshot(FilterInfoSnapshot snapshot, ObjectBlock continuationBlock)
        {
            FilterSnapshotList[snapshot.filterIndex] = snapshot;
            continuationBlock(null);
        }

        public virtual void AddSnapshot(FilterInfoSnapshot snapshot, ObjectBlock continuationBlock)
        {
            FilterSnapshotList.Add(snapshot);
            continuationBlock(null);
        }

        public void UpdateFilterData(BaseDataResult result, FilterInfoSnapshot snapshot)
        {
            FilterDataReady(result, snapshot);
        }

        public CPList GetFilterSnapshotList()
        {
            return FilterSnapshotList;
        }

        public virtual void UpdateFiltersRangeText(FilterInfoSnapshot snapshot)
        {
        }

        public virtual void SetCellClickAction(FilterInfoSnapshot filterInfo, FiltersGridCell cell)
        {
        }

        /// <summary>
        /// By default, reports no affected widgets.
        /// </summary>
        public virtual CPList OnApplyFilter(FilterInfoSnapshot snapshot)
        {
            return null;
        }

        /// <summary>
        /// By default, passes null, meaning no cascaded snapshots.
        /// </summary>
        protected virtual void ProcessCascadingChange(int modifiedFilterIndex, ObjectBlock continuationBlock)
        {
            continuationBlock(null);
        }

        /// <summary>
        /// Returns the list index of the replaced snapshot, which ApplyFilters passes to
        /// ProcessCascadingChange.
        /// </summary>
        protected virtual int ReplaceSnapshot(FilterInfoSnapshot newSnapshot)
        {
            return FiltersUtility.Utility(ContextId).ReplaceSnapshot(newSnapshot, FilterSnapshotList);
        }

        /// <summary>
        /// Hierarchical snapshots are reset to the root node at level 0 before the swap. The
        /// callback receives the merged widgets, the old snapshot, and the changed snapshots with
        /// the new one first.
        /// </summary>
        public void ApplyFilters(FilterInfoSnapshot oldSnapshot, FilterInfoSnapshot newSnapshot)
        {
            if (newSnapshot.isGlobalFilter)
            {
                RVAnalyticsUtility.Instance(ContextId).LogChangedGlobalFilter();
            }

            if (newSnapshot.hasHierarchy)
            {
                HierarchicalFilterSnapshot newHFS = (HierarchicalFilterSnapshot)(FilterInfoSnapshot)(newSnapshot);
                newHFS.hierarchyLevel = 0;
                newHFS.hierarchyNode = newHFS.GetRootNode();
            }

            var modifiedFilterIndex = ReplaceSnapshot(newSnapshot);
            ProcessCascadingChange(modifiedFilterIndex, new ObjectBlock((o) =>
           {
               // The list ProcessCascadingChange passed on. Null means nothing cascaded.
               CPList upwards = (CPList)o;

               var widgets = OnApplyFilter(newSnapshot);
               CPList snapshots = new CPList();
               snapshots.Add(newSnapshot);
               if (upwards != null)
               {
                   for (int i = 0, count = upwards.Count; i < count; i++)
                   {
                       FilterInfoSnapshot snapshot = (FilterInfoSnapshot)upwards[i];
                       CPList overflowWidgets = OnApplyFilter(snapshot);
                       // Widgets affected by each cascaded snapshot are merged into the first list
                       // without duplicates.
                       AddWidgets(widgets, overflowWidgets);
                       snapshots.Add(snapshot);
                   }
               }
               if (_filterApplied != null)
               {
                   _filterApplied(widgets, oldSnapshot, snapshots);
               }
           }));
        }

        /// <summary>
        /// Appends widgets whose Id is not already in target, and does nothing for null or empty
        /// input. Only entries present before the call are compared, so repeats within widgets
        /// itself are each added. Example: target [A, B] with widgets [B, C] gives [A, B, C].
        /// </summary>
        public static void AddWidgets(CPList target, CPList widgets)
        {
            var count = widgets == null ? 0 : widgets.Count;
            if (count == 0)
            {
                return;
            }

            var targetCount = target.Count;
            for (int i = 0; i < count; i++)
            {
                var widget = (Widget)widgets[i];
                var id = widget.Id;

                bool wAlreadyExists = false;
                for (int j = 0; j < targetCount; j++)
                {
                    if (((Widget)target[j]).Id == id)
                    {
                        wAlreadyExists = true;
                        break;
                    }
                }
                if (!wAlreadyExists)
                {
                    target.Add(widget);
                }
            }
        }

        /// <summary>
        /// Rebuilds the snapshots and redraws for the new widget.
        /// </summary>
        public virtual void UpdateWidget(Widget w)
        {
            this.Widget = w;
            Refresh();
        }

        public virtual CPList GetFilterFields(ObjectBlock fieldSelectedAction)
        {
            return null;
        }

        /// <summary>
        /// Adds and redraws at once, unlike AddSnapshot.
        /// </summary>
        public virtual void AddFilterSnapshot(FilterInfoSnapshot snapshot)
        {
            FilterSnapshotList.Add(snapshot);
            UpdateGrid();
        }

        /// <summary>
        /// Keeps the view's and the helper's edit flags in step, then redraws without rebuilding
        /// the snapshot list.
        /// </summary>
        public virtual void EnterEditMode()
        {
            IsInEditMode = true;
            Dsh.EnterEditMode();
            UpdateGrid();
        }

        public virtual void EndEditMode()
        {
            IsInEditMode = false;
            Dsh.ExitEditMode();
            UpdateGrid();
        }

        /// <summary>
        /// Row height equals the view height, so the single row fills the view.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            Grid.RowHeight = h;

            MeasureView(Grid, 0, 0, w, h);
        }

        /// <summary>
        /// Cell setup delegate callbacks. They take no action here.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {

        }

        public void CellDataSet(CPGridViewCellBase cell)
        {

        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <summary>
        /// Unloads the grid after the base view.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            Grid.Unload();
        }

        public virtual bool IsDisplayingBoundOnlyGlobalFilters()
        {
            return false;
        }
    }
}
