/*
 * Adapts an OLAP data source's result into the pivot grid's layout. It listens to the source's
 * changing, changed and error events. While a change is pending it locks the grid's row and column
 * collections. It builds and caches a TableView, then the header grids, then header and cell
 * positions and area sizes, each derived from the one before, until ResetSizeAndPositionInfo
 * clears them. Sorting uses a dirty flag: SyncSortPositions turns the grid's sorted column keys
 * into tuple sort directions on the TableView. Header cells can also be resolved back to axis
 * tuples and members.
 */
using System.Collections.Generic;
using Infragistics.Win.UltraWinTree;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using System.Windows.Forms;


using System.Drawing;
using Infragistics.Olap;
using System.ComponentModel;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Core;
using ICoreOlapElement = Infragistics.Olap.Core.Data.ICoreOlapElement;
using Tuple = Infragistics.Olap.Core.Data.Tuple;
using System;
using System.Linq;
using Infragistics.Win.UIActionNotification;

namespace Infragistics.Win.UltraWinPivotGrid.Data
{
    internal class OlapDataView
    {
        private OlapDataSource dataSource;
        private TableView tableView;
        private TableViewSettings settings;
        /// <summary>
        /// Header cell positions computed by GetHeaderInfo for the column axis; null means they
        /// must be recomputed on the next read.
        /// </summary>
        private Dictionary<TableViewHeaderCell, CellPosition> columnPositions;
        private Dictionary<TableViewHeaderCell, CellPosition> rowPositions;
        /// <summary>
        /// Result cell positions; the empty case allocates this as [rows, columns].
        /// </summary>
        private Tuple<TableViewResultCell, CellPosition>[,] cellPositions;
        /// <summary>
        /// Null until computed; GetHeaderInfo fills it together with the matching positions
        /// dictionary.
        /// </summary>
        private Size? columnHeaderAreaSize;
        private Size? rowHeaderAreaSize;
        private UltraPivotGrid control;
        /// <summary>
        /// Holds the change type between DataSourceChanging and DataSourceChanged or
        /// DataSourceError; its HasValue drives IsDataSourceChangePending and IsLocked.
        /// </summary>
        private DataSourceChangeType? pendingChange;
        /// <summary>
        /// The grid's row and column collections captured and locked by StartChange; EndChange sets
        /// both references back to null.
        /// </summary>
        private PivotGridRowsCollection tempRows;
        private PivotGridColumnsCollection tempColumns;
        /// <summary>
        /// Both grids are indexed [header row, header column]; a null slot has no header cell.
        /// </summary>
        private TableViewHeaderCell[,] columnHeaderGrid;
        private TableViewHeaderCell[,] rowHeaderGrid;

        internal OlapDataView(UltraPivotGrid control, OlapDataSource dataSource)
        {
            this.control = control;
            this.dataSource = dataSource;
            if (this.dataSource != null)
            {
                // Dispose removes these with newly created delegates of the same methods, which
                // matches because delegate equality compares target and method.
                this.dataSource.DataSourceChanging += new DataSourceChangingHandler(this.OnDataSourceChanging);
                this.dataSource.DataSourceChanged += new DataSourceChangedHandler(this.OnDataSourceChanged);
                this.dataSource.DataSourceError += new DataSourceErrorHandler(OnDataSourceError);
            }
        }

        /// <summary>
        /// Clearing the pending change here means a failed operation does not leave IsLocked true;
        /// control is null after Dispose, hence the check.
        /// </summary>
        private void OnDataSourceError(object sender, DataSourceErrorEventArgs e)
        {
            EndChange();
            if(control != null)
            control.OnDataSourceError(e.Reason, e.Exception);
        }

        internal UltraPivotGrid PivotGrid
        {
            get
            {
                return control;
            }
        }

        internal OlapDataSource DataSource
        {
            get { return dataSource; }
        }

        internal Result Result
        {
            get
            {
                if (dataSource != null)
                    return dataSource.Result;

                return null;
            }
        }

        internal bool IsEmpty
        {
            get
            {

                Result result = Result;
                return result == null || result.IsEmpty;
            }
        }

        /// <summary>
        /// True only when the result exists, has axes, and the internal row axis has at least one
        /// element.
        /// </summary>
        internal bool HasRows
        {
            get 
            {
                Result result = this.dataSource != null ? this.dataSource.DataSourceInternal.Result : null;

                if (result == null || result.Axes == null)
                    return false;

                return dataSource != null && dataSource.DataSourceInternal.RowAxis.Count > 0;
            }
        }

        internal bool HasColumns
        {
            get
            {
                Result result = this.dataSource != null ? this.dataSource.DataSourceInternal.Result : null;

                if (result == null || result.Axes == null)
                    return false;

                return dataSource != null && dataSource.DataSourceInternal.ColumnAxis.Count > 0;
            }
        }

        private bool HasMeasures
        {
            get { return dataSource != null && dataSource.DataSourceInternal.Measures.Count > 0; }
        }

        /// <summary>
        /// Built lazily on first read and kept until ResetSizeAndPositionInfo(true). The field is
        /// assigned before SyncSortPositions runs, so reads of TableView made from inside that call
        /// get this same instance instead of starting another build.
        /// </summary>
        internal TableView TableView
        {
            get
            {
                if (tableView == null)
                {
                    UltraPivotGrid ultraPivotGrid = PivotGrid;

                    Result result = dataSource.Result;

                    this.tableView = new TableView(result, HasColumns, HasRows, this.Settings);
                    
                    this.SyncSortPositions(this.tableView);

                    // Maps the control's layout onto the core enum; any value other than Standard
                    // or Compact becomes SuperCompact.
                    this.tableView.ViewSettings.RowHeaderLayout =
                        (ultraPivotGrid.RowHeaderLayout == RowHeaderLayout.Standard) ?
                        Infragistics.Olap.Core.RowHeaderLayout.Standard :
                        (ultraPivotGrid.RowHeaderLayout == RowHeaderLayout.Compact) ?
                        Infragistics.Olap.Core.RowHeaderLayout.Compact :
                        Infragistics.Olap.Core.RowHeaderLayout.SuperCompact;
                    
                    if (dataSource != null)
                    {
                        // Levels are sorted ascending, and the ideal column width is marked dirty
                        // so it is measured again for the new headers.
                        dataSource.SortLevels(tableView, ListSortDirection.Ascending, LevelSortBehavior.NonTimeDescendantLevels);
                        ultraPivotGrid.Metrics.DirtyIdealColumnWidth();
                    }

                    tableView.Initialize();

                    // Runs after Initialize; RowHeaderGrid reads TableView.RowHeaders, which
                    // returns the stored instance because the field is already set.
                    this.control.Rows.FixupSort(this.RowHeaderGrid);
                }
                return tableView;
            }
        }

        internal bool HasTableView
        {
            get { return tableView != null; }
        }

        internal TableViewSettings Settings
        {
            get
            {
                if (settings == null)
                {
                    settings = new TableViewSettings();
                }
                return settings;
            }
        }

        /// <summary>
        /// Computed once until reset. GetHeaderInfo also fills columnPositions through its ref
        /// argument, so this getter and ColumnCellPositions share one computation.
        /// </summary>
        internal Size ColumnHeaderAreaSize
        {
            get
            {
                if (this.IsEmpty)
                    return Size.Empty;

                if (columnHeaderAreaSize == null)
                {
                    Size size = Size.Empty;
                    TableViewHeaderCell[,] grid = this.ColumnHeaderGrid;
                    Metrics metrics = this.control.Metrics;

                    GetHeaderInfo(Infragistics.Olap.AxisType.Columns, metrics, TableView.ColumnHeaders, 
                        ref columnPositions, grid, LevelsByHierarchy, out size);

                    this.columnHeaderAreaSize = size;


                    // This is the grid's second dimension, which ColumnGridSize reports as its
                    // Width (the number of leaf columns).
                    int gridRows = grid.GetLength(1);
                    // When there is a single column, 
                    // set height same as OverflowArea height
                    if (gridRows == 1)
                        metrics.SyncColumnHeaderHeightWithDropAreaHeight(gridRows);
                }
                return columnHeaderAreaSize.Value;
            }
        }

        /// <summary>
        /// Width comes from the column header area and height from the row header area; for
        /// example, column headers of 300x40 and row headers of 120x500 give 300x500.
        /// </summary>
        internal Size CellAreaSize
        {
            get
            {
                if (this.IsEmpty)
                    return Size.Empty;

                Size headerSize = this.ColumnHeaderAreaSize;
                Size rowSize = this.RowHeaderAreaSize;
                var extent = new Size(headerSize.Width, rowSize.Height);
                return extent;
            }
        }

        /// <summary>
        /// Width is the number of leaf columns (dimension 1) and Height is the number of header
        /// rows (dimension 0).
        /// </summary>
        internal Size ColumnGridSize
        {
            get
            {
                if (this.IsEmpty)
                    return Size.Empty;

                TableViewHeaderCell[,] grid = this.ColumnHeaderGrid;
                var extent = new Size(grid.GetLength(1), grid.GetLength(0));
                return extent;
            }
        }

        /// <summary>
        /// Unlike ColumnHeaderAreaSize, this does not check IsEmpty first; whichever of the two is
        /// read first fills both caches.
        /// </summary>
        internal IDictionary<TableViewHeaderCell, CellPosition> ColumnCellPositions
        {
            get
            {
                if (this.columnPositions == null)
                {
                    Size size = Size.Empty;
                    TableViewHeaderCell[,] grid = this.ColumnHeaderGrid;
                    Metrics metrics = this.control.Metrics;

                    GetHeaderInfo(Infragistics.Olap.AxisType.Columns, metrics, TableView.ColumnHeaders, 
                        ref columnPositions, grid, LevelsByHierarchy, out size);

                    this.columnHeaderAreaSize = size;
                }

                return this.columnPositions;
            }
        }

        /// <summary>
        /// Passes the control's RowHeaderLayout so Compact and SuperCompact use their own row
        /// routines; positions and the grid are stored as a side effect.
        /// </summary>
        internal Size RowHeaderAreaSize
        {
            get
            {
                if (this.IsEmpty)
                    return Size.Empty;

                if (rowHeaderAreaSize == null)
                {
                    Size size = Size.Empty;
                    TableViewHeaderCell[,] grid = this.RowHeaderGrid;
                    Metrics metrics = this.control.Metrics;

                    GetHeaderInfo(Infragistics.Olap.AxisType.Rows, metrics, TableView.RowHeaders, 
                        ref rowPositions, grid, LevelsByHierarchy, out size, this.control.RowHeaderLayout);

                    rowHeaderAreaSize = size;

                    this.rowHeaderGrid = grid;
                }

                return rowHeaderAreaSize.Value;
            }
        }

        /// <summary>
        /// Width is the number of header columns (dimension 1) and Height is the number of data
        /// rows (dimension 0).
        /// </summary>
        internal Size RowGridSize
        {
            get
            {
                if (this.IsEmpty)
                    return Size.Empty;

                TableViewHeaderCell[,] grid = this.RowHeaderGrid;
                var extent = new Size(grid.GetLength(1), grid.GetLength(0));
                return extent;
            }
        }

        internal IDictionary<TableViewHeaderCell, CellPosition> RowCellPositions
        {
            get
            {
                if (this.rowPositions == null)
                {
                    Size size = Size.Empty;
                    TableViewHeaderCell[,] grid = this.RowHeaderGrid;
                    Metrics metrics = this.control.Metrics;

                    GetHeaderInfo(Infragistics.Olap.AxisType.Rows, metrics, TableView.RowHeaders, 
                        ref rowPositions, grid, LevelsByHierarchy, out size, this.control.RowHeaderLayout);

                    rowHeaderAreaSize = size;

                    this.rowHeaderGrid = grid;
                }

                return this.rowPositions;
            }
        }

        /// <summary>
        /// The column count comes from the column grid's width and the row count from the row
        /// grid's height. Only when both are zero does this return an empty array without calling
        /// CellLayout.
        /// </summary>
        internal Tuple<TableViewResultCell, CellPosition>[,] CellPositions
        {
            get
            {
                if (this.cellPositions == null)
                {
                    int columns = this.ColumnGridSize.Width;
                    int rows = this.RowGridSize.Height;

                    if (rows == 0 && columns == 0)
                    {
                        this.cellPositions = new Tuple<TableViewResultCell, CellPosition>[rows, columns];
                        return this.cellPositions;
                    }

                    this.cellPositions = CellLayout.CalculatePositions(this.TableView.ResultCells, this.control.Metrics,
                        columns, rows, 1);
                }

                return this.cellPositions;
            }
        }

        /// <summary>
        /// Chooses one of three layout routines and writes both the positions and the total extent.
        /// Both compact branches are entered only for the Rows axis, so their inner conditional
        /// always resolves to the row-specific routine. Columns, and rows in Standard layout, use
        /// CalculatePositions. The default Standard argument lets column callers omit the layout.
        /// </summary>
        private static void GetHeaderInfo(Infragistics.Olap.AxisType axisType, Metrics metrics,
            IList<TableViewHeaderCell> headers, ref Dictionary<TableViewHeaderCell, CellPosition> positions, 
            TableViewHeaderCell[,] grid, int[] levelsByHierarchy, out Size extent, 
            RowHeaderLayout rowHeaderLayout = RowHeaderLayout.Standard)
        {
            OlapDataSource oDS = metrics.Control.OlapData;
            // The axis name comes from the control's OlapData and falls back to an empty string
            // when there is none.
            string axisName = oDS != null ? oDS.AxisNameFromType(axisType) : string.Empty;

            if (axisType == Infragistics.Olap.AxisType.Rows &&
                rowHeaderLayout == RowHeaderLayout.Compact)
            {
                positions = axisType != Infragistics.Olap.AxisType.Rows
                    ? HeaderLayout.CalculatePositions(axisType, axisName, metrics, headers, grid, out extent)
                    : HeaderLayout.CalculateRowHeaderPositionsCompact(axisName, metrics, headers, grid,
                        levelsByHierarchy, out extent);
            }
            else if (axisType == Infragistics.Olap.AxisType.Rows &&
                rowHeaderLayout == RowHeaderLayout.SuperCompact)
            {
                positions = axisType != Infragistics.Olap.AxisType.Rows
                    ? HeaderLayout.CalculatePositions(axisType, axisName, metrics, headers, grid, out extent)
                    : HeaderLayout.CalculateRowHeaderPositionsSuperCompact(axisName, metrics, headers, grid,
                        levelsByHierarchy, out extent);
            }
            else
            {
                positions = HeaderLayout.CalculatePositions(axisType, axisName, metrics, headers, grid, out extent);
            }
        }

        /// <summary>
        /// Non-null only between StartChange and EndChange.
        /// </summary>
        internal PivotGridRowsCollection TempRows
        {
            get { return this.tempRows; }
        }

        internal PivotGridColumnsCollection TempColumns
        {
            get { return this.tempColumns; }
        }

        internal bool IsDataSourceChangePending
        {
            get { return this.pendingChange.HasValue; }
        }

        internal bool IsDataSourceInitializing
        {
            get { return this.dataSource != null ? dataSource.IsInitializing : false; }
        }

        /// <summary>
        /// Expand and Collapse refuse to act while this is true.
        /// </summary>
        internal bool IsLocked
        {
            get
            {
                return this.IsDataSourceInitializing || this.IsDataSourceChangePending;
            }
        }

        /// <summary>
        /// True for both Compact and SuperCompact; false when there is no grid.
        /// </summary>
        internal bool Compact
        {
            get
            {
                UltraPivotGrid pg = this.PivotGrid;
                if (pg == null)
                    return false;
                return pg.RowHeaderLayout != RowHeaderLayout.Standard;
            }
        }

        /// <summary>
        /// Starts false and is set by StartChange, EndChange and DirtySort. SyncSortPositions
        /// clears it only when both axes have content, so with either axis empty it stays set.
        /// </summary>
        bool sortDirty;


        /// <summary>
        /// Sets the sort flag and the pending change, locks the current row and column collections,
        /// dirties the child UI elements and then refreshes the control.
        /// </summary>
        private void StartChange(Infragistics.Olap.DataSourceChangeType changeType)
        {
            this.sortDirty = true;

            this.pendingChange = changeType;

            // We don't want to allow any changes to occur while the engine is updating
            this.tempRows = this.PivotGrid.Rows;
            this.tempRows.Locked = true;

            this.tempColumns = this.PivotGrid.Columns;
            this.tempColumns.Locked = true;

            // Dirty all the child elements since we're going to get rid of the collections
            UIElement uiElement = control.UIElement;
            uiElement.DirtyChildElements(false);

            control.Refresh();
        }

        /// <summary>
        /// Releases the captured collections and clears the pending change, so IsLocked depends
        /// only on initialization afterwards. The sort is marked dirty so the next sync reapplies
        /// the sorted columns.
        /// </summary>
        private void EndChange()
        {
            tempRows = null;
            tempColumns = null;
            this.pendingChange = null;
            this.sortDirty = true;
        }

        /// <summary>
        /// A true result means the expand request was issued asynchronously, not that the axis has
        /// already changed.
        /// </summary>
        public bool Expand(AxisType axisType, int tupleIndex, int memberIndex, UIAction action)
        {
            if (IsLocked || this.dataSource == null)
                return false;

            this.dataSource.ExpandAxisTupleMemberAsync(axisType, tupleIndex, memberIndex, true, control);

            return true;
        }

        public bool Collapse(AxisType axisType, int tupleIndex, int memberIndex, UIAction action)
        {
            if (IsLocked || this.dataSource == null)
                return false;

            this.dataSource.CollapseAxisTupleMemberAsync(axisType, tupleIndex, memberIndex, true, control);

            return true;
        }

        /// <summary>
        /// Returns false in design mode or without a source. It returns true without starting again
        /// when the source is already initializing, and otherwise after starting asynchronous
        /// initialization.
        /// </summary>
        internal bool Initialize()
        {
            if (PivotGrid.IsDesignMode)
                return false;

            if (this.dataSource == null)
                return false;

            if (this.dataSource.IsInitializing)
                return true;

            this.dataSource.InitializeAsync(control);
            return true;
        }


        /// <summary>
        /// Returns the first axis whose name matches case-insensitively under the invariant
        /// culture, or null when there is no source, result, axis or match.
        /// </summary>
        public Axis AxisFromName(string axisName)
        {
            if (dataSource == null)
                return null;

            if (dataSource.Result == null)
                return null;

            IList<Axis> axes = dataSource.Result.Axes;
            if (axes == null || axes.Count == 0)
                return null;

            foreach (Axis axis in axes)
            {
                if (String.Equals(axis.Name, axisName, StringComparison.InvariantCultureIgnoreCase))
                {
                    return axis;
                }
            }

            return null;
        }

        #region Sorting

        /// <summary>
        /// Rebuilds the TableView's column sort directions from the grid's sorted column list. For
        /// example, a sorted key that KeyLookup maps to grid column 2, where ColumnTupleIndices[2]
        /// is 5, adds a direction with TupleIndex 5 and that item's direction. Keys missing from
        /// KeyLookup are skipped. Every entry shares one lazily created CellValueComparer.
        /// </summary>
        internal void SyncSortPositions(TableView tableView)
        {
            if (!this.sortDirty)
                return;

            if (!HasColumns)
                return;

            if (!HasRows)
                return;

            this.sortDirty = false;

            // Cleared first so the table view reflects only the current sorted list.
            tableView.ColumnSortDirections.Clear();

            int[] columnIndicies = this.ColumnTupleIndices;

            List<Tuple<string, ListSortDirection>> sortedItems = this.control.SortedColumns.GetSortedList();

            
            var columns = this.control.Columns;

            foreach (var sortItem in sortedItems)
            {
                var sortInfo = new TupleSortDirection();

                int columnIndex = -1;
                if(columns.KeyLookup.TryGetValue(sortItem.Item1, out columnIndex))
                {
                    sortInfo.TupleIndex = columnIndicies[columnIndex];
                    sortInfo.SortDirection = sortItem.Item2;

                    if (this.cellValueComparer == null)
                    {
                        this.cellValueComparer = new CellValueComparer();
                    }

                    sortInfo.Comparer = this.cellValueComparer;

                    tableView.ColumnSortDirections.Add(sortInfo);
                }
            }

            this.control.CacheProperties();  // any sorting can create a new sort based report, record it
        }

        /// <summary>
        /// Keeps the existing TableView but drops the derived layout caches, so the next VerifySort
        /// reapplies sorting onto the same table view.
        /// </summary>
        internal void DirtySort()
        {
            this.sortDirty = true;
            this.ResetSizeAndPositionInfo(false);
        }

        #endregion //Sorting

        #region GetMember

        /// <summary>
        /// Resolves the cell through its AxisName, TupleIndex and MemberIndex. The indices must be
        /// valid for the current result, because the tuple and member lookups here do not
        /// range-check them.
        /// </summary>
        internal AxisMember GetAxisMember(TableViewHeaderCell header)
        {
            if (dataSource == null)
                return null;


            Result result = dataSource.Result;
            if (result == null || result.Axes == null || result.Axes.Count == 0)
                return null;
            
            Axis axis = AxisFromName(header.AxisName);
            if (axis == null)
                return null;

            Tuple tuple = axis.Tuples[header.TupleIndex];

            return tuple.Members[header.MemberIndex];
        }
    
        internal Member GetMember(TableViewHeaderCell header)
        {
            AxisMember axisMember = GetAxisMember(header);
            if (axisMember == null)
                return null;

            return GetMember(axisMember);
        }

        /// <summary>
        /// Looks the member up by the axis member's UniqueName and returns whatever TryGetMember
        /// writes to its out argument; the boolean result is not consulted.
        /// </summary>
        internal Member GetMember(AxisMember axisMember)
        {
            if (dataSource == null)
                return null;

            Member m = null;
            dataSource.TryGetMember(axisMember.UniqueName, out m);
            return m;
        }

        #endregion //GetMember

        #region Resizing Related

        /// <summary>
        /// Clears every layout cache so the next read recomputes it. With resetTableView false, the
        /// header grids are rebuilt from the same TableView.
        /// </summary>
        internal void ResetSizeAndPositionInfo(bool resetTableView = true)
        {
            if (resetTableView)
            {
                tableView = null;
            }

            this.columnPositions = null;
            this.rowPositions = null;

            this.columnHeaderAreaSize = null;
            this.rowHeaderAreaSize = null;

            this.cellPositions = null;
            this.columnHeaderGrid = null;
            this.rowHeaderGrid = null;
            this.columnTupleIndices = null;
            this.levelsByHierarchy = null;
        }    

        #endregion //Resizing Related

        /// <summary>
        /// Completes position registration on the axis's resolver before handing it out.
        /// </summary>
        internal PositionResolver<string, object> GetPositionInfo(Axis axis)
        {
            PositionResolver<string, object> rootPositionResolver = axis.PositionResolver;
            rootPositionResolver.CompleteRegisterPositions();
            return rootPositionResolver;
        }

        /// <summary>
        /// After this, control is null, so OnDataSourceChanged and OnDataSourceError skip their
        /// calls into the control.
        /// </summary>
        internal void Dispose()
        {
            if (this.dataSource != null)
            {
                this.dataSource.DataSourceChanging -= new DataSourceChangingHandler(this.OnDataSourceChanging);
                this.dataSource.DataSourceChanged -= new DataSourceChangedHandler(this.OnDataSourceChanged);
                this.dataSource.DataSourceError -= new DataSourceErrorHandler(OnDataSourceError);
            }
            this.control = null;
            this.dataSource = null;
        }

        /// <summary>
        /// Scans the given leaf column from the bottom header row upward and returns the first
        /// non-null cell, which is the deepest header over that column. Returns null when the index
        /// is at or past the grid width.
        /// </summary>
        internal TableViewHeaderCell GetPrimaryColumnHeader(int index)
        {
            Size extent = this.ColumnGridSize;
            if (index >= extent.Width)
                return null;

            for (int j = extent.Height - 1; j >= 0; j--)
            {
                TableViewHeaderCell header = this.ColumnHeaderGrid[j, index];

                if (header != null)
                    return header;
            }

            return null;
        }

        /// <summary>
        /// Reads the rowHeaderGrid field directly; RowGridSize has just gone through RowHeaderGrid,
        /// which fills it unless the view is empty, and in that case Height is 0 and the method
        /// returns null.
        /// </summary>
        internal TableViewHeaderCell GetPrimaryRowHeader(int index)
        {
            Size extent = this.RowGridSize;
            if (index >= extent.Height)
                return null;

            for (int j = extent.Width - 1; j >= 0; j--)
            {
                TableViewHeaderCell header = this.rowHeaderGrid[index, j];

                if (header != null)
                    return header;
            }

            return null;
        }

        /// <summary>
        /// Reads ColumnHeaderAreaSize, which computes the column layout if needed. It then collects
        /// the cells above the header, and the header itself, top first, and drops consecutive
        /// repeats so a cell spanning several grid rows appears once. For example, a column reading
        /// A, A, B from the top gives [A, B].
        /// </summary>
        internal TableViewHeaderCell[] GetColumnAncestors(TableViewHeaderCell header)
        {
            Size extent = this.ColumnHeaderAreaSize;

            TableViewHeaderCell[,] grid = this.ColumnHeaderGrid;

            List<TableViewHeaderCell> list = new List<TableViewHeaderCell>();

            for (int i = header.RowIndex; i >= 0; i--)
            {
                TableViewHeaderCell item = grid[i, header.ColumnIndex];
                list.Insert(0, item);
            }

            TableViewHeaderCell lastItem = null;
            for (int i = list.Count - 1; i >= 0; i--)
            {
                TableViewHeaderCell item = list[i];
                if (item == lastItem)
                    list.RemoveAt(i);

                lastItem = item;
            }

            return list.ToArray();
        }

        /// <summary>
        /// Works like GetColumnAncestors but walks leftward along the header's row of the row grid,
        /// which RowHeaderAreaSize makes sure is built.
        /// </summary>
        internal TableViewHeaderCell[] GetRowAncestors(TableViewHeaderCell header)
        {
            Size extent = this.RowHeaderAreaSize;

            TableViewHeaderCell[,] grid = this.rowHeaderGrid;

            List<TableViewHeaderCell> list = new List<TableViewHeaderCell>();

            for (int i = header.ColumnIndex; i >= 0; i--)
            {
                TableViewHeaderCell item = grid[header.RowIndex, i];
                list.Insert(0, item);
            }

            TableViewHeaderCell lastItem = null;
            for (int i = list.Count - 1; i >= 0; i--)
            {
                TableViewHeaderCell item = list[i];
                if (item == lastItem)
                    list.RemoveAt(i);

                lastItem = item;
            }

            return list.ToArray();
        }

        /// <summary>
        /// Reading this can trigger the TableView build, and it requires a non-null data source.
        /// </summary>
        private TableViewHeaderCell[,] ColumnHeaderGrid
        {
            get
            {
                if (columnHeaderGrid == null)
                {
                    string axisName = dataSource.AxisNameFromType(Infragistics.Olap.AxisType.Columns);
                    columnHeaderGrid = HeaderLayout.GetHeaderGrid(axisName, TableView.ColumnHeaders);
                }
                return columnHeaderGrid;
            }
        }

        internal TableViewHeaderCell[,] RowHeaderGrid
        {
            get
            {
                if (rowHeaderGrid == null)
                {
                    string axisName = dataSource.AxisNameFromType(Infragistics.Olap.AxisType.Rows);
                    rowHeaderGrid = HeaderLayout.GetHeaderGrid(axisName, TableView.RowHeaders);
                }
                return rowHeaderGrid;
            }
        }

        int[] columnTupleIndices;
        int[] levelsByHierarchy;

        /// <summary>
        /// Takes the tuple index of the bottom header cell in each leaf column and caches it until
        /// reset. For example, bottom cells with tuple indices 0, 2 and 1 give [0, 2, 1]. Every
        /// bottom cell must be non-null.
        /// </summary>
        internal int[] ColumnTupleIndices
        {
            get 
            {
                if (this.columnTupleIndices == null)
                {
                    TableViewHeaderCell[,] columnGrid = this.ColumnHeaderGrid;
                    int rows = columnGrid.GetLength(0);
                    int columns = columnGrid.GetLength(1);
                    columnTupleIndices = new int[columns];
                    for (int i = 0; i < columns; i++)
                    {
                        TableViewHeaderCell header = columnGrid[rows - 1, i];
                        columnTupleIndices[i] = header.TupleIndex;
                    }
                }
                
                return columnTupleIndices;
            }
        }

        /// <summary>
        /// For each row hierarchy, stores the deepest level used plus one. For example, hierarchy 0
        /// with level numbers 0 and 1 and hierarchy 1 with level 0 give [2, 1]. The array length
        /// equals the row axis count, so every HierarchyNumber must be below it. Without an
        /// internal source the array is empty.
        /// </summary>
        internal int[] LevelsByHierarchy
        {
            get 
            {
                if (this.levelsByHierarchy == null)
                {
                    OlapDataSourceInternal ds = this.dataSource != null ? this.dataSource.dataSource : null;

                    if (ds == null)
                    {
                        this.levelsByHierarchy = new int[0];
                    }
                    else
                    {
                        IList<ICoreOlapElement> rowAxis = ds.RowAxis;
                        int rowHierarchyCount = rowAxis != null ? rowAxis.Count : 0;
                        TableViewHeaderCell[,] rowGrid = this.RowHeaderGrid;
                        int rows = rowGrid.GetLength(0);
                        int columns = rowGrid.GetLength(1);
                        int[] levels = new int[rowHierarchyCount];

                        for (int i = 0; i < rows; i++)
                        {
                            for (int j = 0; j < columns; j++)
                            {
                                TableViewHeaderCell header = rowGrid[i, j];
                                if (header != null)
                                {
                                    levels[header.HierarchyNumber] = Math.Max(levels[header.HierarchyNumber],
                                        header.LevelNumber + 1);
                                }
                            }
                        }

                        this.levelsByHierarchy = levels;
                    }
                }

                return this.levelsByHierarchy; 
            }
        }

        /// <summary>
        /// Unlike ColumnTupleIndices, this is recomputed on every read; it uses the last header
        /// column of each row.
        /// </summary>
        internal int[] RowTupleIndices
        {
            get
            {
                TableViewHeaderCell[,] rowGrid = this.RowHeaderGrid;
                int rows = rowGrid.GetLength(0);
                int columns = rowGrid.GetLength(1);
                int[] rowTupleIndices = new int[rows];
                for (int i = 0; i < rows; i++)
                {
                    TableViewHeaderCell header = rowGrid[i, columns - 1];
                    rowTupleIndices[i] = header.TupleIndex;
                }

                return rowTupleIndices;
            }
        }

        /// <summary>
        /// Returns an empty string without a source; otherwise the axis name is resolved from the
        /// type and the key is built from that axis.
        /// </summary>
        internal string GetAxisMemberKey(AxisType axisType, int tupleIndex)
        {
            if (this.dataSource == null)
                return string.Empty;

            string axisName = this.dataSource.AxisNameFromType(axisType);

            return this.GetAxisMemberKey(axisName, tupleIndex);
        }

        internal string GetAxisMemberKey(string axisName, int tupleIndex)
        {
            if (this.dataSource == null)
                return string.Empty;

            Axis axis = this.AxisFromName(axisName);
            // A missing axis or an out-of-range index passes a null tuple to GetKey.
            Tuple tuple = axis != null && tupleIndex < axis.Tuples.Count ? axis.Tuples[tupleIndex] : null;
            string key = PivotGridAxisItemBase.GetKey(tuple);

            return key;
        }

        /// <summary>
        /// Maps each leaf tuple's key to its leaf position, taking the bottom header row for
        /// columns and the last header column for rows. When keys repeat, the earliest position is
        /// kept.
        /// </summary>
        internal Dictionary<string, int> GetKeysAndIndices(AxisType axisType)
        {
            TableViewHeaderCell[,] columnGrid = axisType == Infragistics.Olap.AxisType.Columns ? ColumnHeaderGrid : RowHeaderGrid;
            int rows = columnGrid.GetLength(0);
            int columns = columnGrid.GetLength(1);

            Dictionary<string, int> keys = new Dictionary<string, int>();
            int fieldCount = axisType == Infragistics.Olap.AxisType.Columns ? columns : rows;
            for (int i = 0; i < fieldCount; i++)
            {
                TableViewHeaderCell header = axisType == Infragistics.Olap.AxisType.Columns ? columnGrid[rows - 1, i] : columnGrid[i, columns - 1];
                int tupleIndex = header.TupleIndex;

                string key = this.GetAxisMemberKey(axisType, tupleIndex);

                if (!keys.ContainsKey(key))
                {
                    keys.Add(key, i);
                }
            }

            return keys;
        }

        /// <summary>
        /// The pending state is cleared before the control is notified, so
        /// IsDataSourceChangePending is already false while the control handles the change.
        /// </summary>
        private void OnDataSourceChanged(object sender, DataSourceChangedEventArgs e)
        {
            EndChange();
            if (control == null) return;
            control.OnDataSourceChanged(e.ChangeType);
        }

        /// <summary>
        /// The control is notified first; only then are the collections captured and locked.
        /// </summary>
        private void OnDataSourceChanging(object sender, DataSourceChangingEventArgs e)
        {
            control.OnDataSourceChanging(sender, e.ChangeType);
            StartChange(e.ChangeType);
        }


        /// <summary>
        /// Reading TableView may build it, and that build already syncs; the second sync then
        /// returns at once unless the flag is still set.
        /// </summary>
        internal void VerifySort()
        {
            this.SyncSortPositions(this.TableView);
        }
        private CellValueComparer cellValueComparer;

        /// <summary>
        /// Returns a nonzero result only when both values are strings that parse as decimal; for
        /// example, "10" against "9" gives 1. Every other pair compares as equal.
        /// </summary>
        internal class ColumnSorter : IComparer<object>
        {
            #region IComparer<object> Members

            int IComparer<object>.Compare(object x, object y)
            {
                if (x == null && y == null)
                {
                    return 0;
                }

                string xString = x as string;
                string yString = y as string;
                if (xString != null && yString != null)
                {
                    decimal xDecimal = 0m, yDecimal = 0m;
                    if (decimal.TryParse(xString, out xDecimal) && decimal.TryParse(yString, out yDecimal))
                    {
                        return xDecimal.CompareTo(yDecimal);
                    }
                }

                return 0;
            }

            #endregion
        }

        /// <summary>
        /// Null sorts before any value. Two doubles or two decimals compare directly; any other
        /// pair is compared as doubles when both strings parse, and otherwise by culture-sensitive
        /// string comparison.
        /// </summary>
        internal class CellValueComparer : IComparer<object>
        {
            #region IComparer<object> Members

            int IComparer<object>.Compare(object x, object y)
            {
                return Compare(x, y);
            }

            #endregion

            private int Compare(object x, object y)
            {
                if (x == null && y == null)
                {
                    return 0;
                }

                if (x == null)
                {
                    return -1;
                }
                if (y == null)
                {
                    return 1;
                }

                double xDouble = 0.0, yDouble = 0.0;
                decimal xDecimal = 0m, yDecimal = 0m;

                if (x is double && y is double)
                {
                    xDouble = (double)x;
                    yDouble = (double)y;
                    return xDouble.CompareTo(yDouble);
                }
                else
                    if (x is decimal && y is decimal)
                    {
                        xDecimal = (decimal)x;
                        yDecimal = (decimal)y;
                        return xDecimal.CompareTo(yDecimal);
                    }

                // Mixed types, such as a decimal 2 and an int 10, reach this point. "2" and "10"
                // both parse, so the result is -1, whereas a plain string comparison would put
                // "10" first.
                string xString = x.ToString();
                string yString = y.ToString();

                if (double.TryParse(xString, out xDouble) && double.TryParse(yString, out yDouble))
                {
                    // The recursive call receives boxed doubles, so it takes the double branch
                    // above.
                    return this.Compare(xDouble, yDouble);
                }

                return xString.CompareTo(yString);
                
            }
        }
    }
}
