/*
 * Turns an OLAP query Result into a flat table model of row header cells, column header cells and
 * result cells, building it lazily. Reading RowHeaders, ColumnHeaders or ResultCells calls
 * Initialize whenever the view has not been built yet, or a requested sort list has changed since
 * the last build. Initialize starts again from OriginalResult, applies level sorts and then column
 * value sorts to get the working Result, and has header factories chosen from ViewSettings build
 * the header cells and report the display order of the ordinals. It then renumbers every cell
 * ordinal into that display order. Requested sorts are kept apart from the sorts the sorters
 * report as applied.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using Infragistics.Olap.Data;
using System.ComponentModel;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
	/// <exclude />
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class TableView
    {
        /// <summary>
        /// Backing fields for the lazily built lists; Initialize sets them to null first, so they
        /// stay null when the Result is empty.
        /// </summary>
        IList<TableViewHeaderCell> _rowHeaders;
        IList<TableViewHeaderCell> _columnHeaders;
        IList<TableViewResultCell> _resultCells;

        /// <exclude />
        protected double ChildrenAttributesIndentation = 40;

        /// <exclude />
        protected double DimensionAttributesIndentation = 20;

        /// <exclude />
        [EditorBrowsable(EditorBrowsableState.Never)]
        public TableView(Result result, bool hasColumns, bool hasRows, TableViewSettings viewSettings)
        {
            // Rejected here because Initialize dereferences both Result and OriginalResult without
            // checking.
            if (result == null)
            {
                throw new ArgumentNullException("result");
            }

            // Both start as the same object, but only Result is reassigned later, so each rebuild
            // sorts from the unsorted data and sorts never pile up across rebuilds.
            this.Result = result;
            this.OriginalResult = result;

            // A null settings argument falls back to defaults, so later reads of ViewSettings need
            // no null check.
            if (viewSettings == null)
            {
                this.ViewSettings = new TableViewSettings();
            }
            else
            {
                this.ViewSettings = viewSettings;
            }

            this.HasColumns = hasColumns;
            this.HasRows = hasRows;

            // Any change to a requested sort list sets IsModified, which makes the next header or
            // cell getter rebuild the whole view.
            this.ColumnSortDirections = new ArrayListCollection<TupleSortDirection>();
            (this.ColumnSortDirections as ArrayListCollection<TupleSortDirection>).CollectionChanged += 
                (sender, e) => { IsModified = true; };

            this.LevelSortDirections = new ArrayListCollection<LevelSortDirection>();
            (this.LevelSortDirections as ArrayListCollection<LevelSortDirection>).CollectionChanged +=
                (sender, e) => { IsModified = true; };

            // Applied lists start empty and are replaced on each Initialize with what the sorters
            // report, which may differ from the requests.
            this.AppliedColumnSortDirections = new List<TupleSortDirection>();
            this.AppliedLevelSortDirections = new List<LevelSortDirection>();

            // Replaced as a whole on each Initialize: taken from the level sorter, or reset to
            // empty when no level sort is requested.
            this.AppliedSortDirectionsMap = new Dictionary<string, IDictionary<int, IDictionary<int, System.ComponentModel.ListSortDirection>>>();
        }

        /// <exclude />
        public TableViewSettings ViewSettings { get; set; }

        /// <exclude />
        public Result Result { get; private set; }

        /// <exclude />
        public Result OriginalResult { get; private set; }
        
        /// <exclude />
        public bool HasRows { get; private set; }
        
        /// <exclude />
        public bool HasColumns { get; private set; }

        /// <summary>
        /// Factories from the most recent build; Initialize clears them before creating new ones.
        /// </summary>
        internal ITableViewHeadersFactory RowHeadersFactory { get; set; }
        internal ITableViewHeadersFactory ColumnHeadersFactory { get; set; }

        /// <exclude />
        protected bool IsInitialized { get; set; }
        
        /// <exclude />
        protected bool IsModified { get; set; }

		/// <exclude />
        public IList<TableViewHeaderCell> RowHeaders
        {
            get
            {
                // Rebuilds on first access and after any sort-list change, so callers never see
                // stale lists.
                if (!IsInitialized || IsModified)
                {
                    this.Initialize();
                }
                
                return _rowHeaders;
            }
		
			protected set
			{
				_rowHeaders = value;
			}
		}

		/// <exclude />
        public IList<TableViewHeaderCell> ColumnHeaders
        {
            get
            {
                if (!IsInitialized || IsModified)
                {
                    this.Initialize();
                }

                return _columnHeaders;
            }
            
            protected set
            {
                _columnHeaders = value;
            }
        }

        /// <exclude />
        public IList<TableViewResultCell> ResultCells
        {
            get
            {
                if (!IsInitialized || IsModified)
                {
                    this.Initialize();
                }

                return _resultCells;
            }
            
            protected set
            {
                _resultCells = value;
            }
        }

        /// <exclude />
        public IList<TupleSortDirection> ColumnSortDirections { get; private set; }
        
        /// <exclude />
        public IList<LevelSortDirection> LevelSortDirections { get; private set; }

        /// <exclude />
        public IList<TupleSortDirection> AppliedColumnSortDirections { get; private set; }
        
        /// <exclude />
        public IList<LevelSortDirection> AppliedLevelSortDirections { get; private set; }

        /// <exclude />
        public IDictionary<string, IDictionary<int, IDictionary<int, ListSortDirection>>> AppliedSortDirectionsMap { get; private set; }

        /// <exclude />
        public virtual void Initialize()
        {
            // Everything from the previous build is cleared before rebuilding, so no half-updated
            // state carries over.
            RowHeadersFactory = null;
            ColumnHeadersFactory = null;
            RowHeaders = null;
            ColumnHeaders = null;
            ResultCells = null;
            Result = OriginalResult;
            
            // An empty result ends the build with the header and cell lists left null, but still
            // marks the view as initialized so the getters do not rebuild on every read.
            if (Result.IsEmpty)
            {
                IsModified = false;
                IsInitialized = true;
                
                return;
            }
            
            // Level sorting runs first, and its output becomes the input to the column value sort
            // below.
            if (LevelSortDirections.Count > 0)
            {
                ResultHeaderSorter sorter = new ResultHeaderSorter(Result, HasRows, HasColumns, LevelSortDirections);
                Result = sorter.Sort();
                AppliedLevelSortDirections = sorter.AppliedSortDirections;
                AppliedSortDirectionsMap = sorter.AppliedSortDirectionsMap;
            }
            else
            {
                AppliedLevelSortDirections = new List<LevelSortDirection>();
                AppliedSortDirectionsMap = new Dictionary<string, IDictionary<int, IDictionary<int, System.ComponentModel.ListSortDirection>>>();
            }

            // Column value sorting happens only when there is a row axis to reorder; the requested
            // TupleIndex values refer to the tuples of OriginalResult.Axes[0].
            if (HasRows && ColumnSortDirections.Count > 0)
            {
                // After a level sort, the tuple positions on axis 0 may have moved, so each
                // requested index must be translated into its position in the sorted Result.
                if (AppliedLevelSortDirections.Count > 0)
                {
                    // Pending positions are registered on both resolvers before any
                    // GetPositionIndex lookup.
                    if (OriginalResult.Axes[0].PositionResolver.HasUnregisterdPositions)
                    {
                        OriginalResult.Axes[0].PositionResolver.CompleteRegisterPositions();
                    }

                    if (Result.Axes[0].PositionResolver.HasUnregisterdPositions)
                    {
                        Result.Axes[0].PositionResolver.CompleteRegisterPositions();
                    }

                    IList<TupleSortDirection> columnSortDirections = new List<TupleSortDirection>(ColumnSortDirections.Count);
                    // Maps sorted-result tuple index back to the requested original index. For
                    // example, original tuple 2 found at position 5 stores 5 -> 2.
                    IDictionary<int, int> tupleIndices = new Dictionary<int, int>(AppliedColumnSortDirections.Count);

                    foreach (TupleSortDirection colSortDir in ColumnSortDirections)
                    {
                        Data.Tuple originalTuple = OriginalResult.Axes[0].Tuples[colSortDir.TupleIndex];
                        int tupleIndex = Result.Axes[0].PositionResolver.GetPositionIndex(originalTuple);
                        
                        TupleSortDirection tupleSortDirection = new TupleSortDirection();
                        tupleSortDirection.SortDirection = colSortDir.SortDirection;
                        tupleSortDirection.TupleIndex = tupleIndex;
                        tupleSortDirection.Comparer = colSortDir.Comparer;
                        columnSortDirections.Add(tupleSortDirection);

                        // If two requests resolve to the same sorted index, the later one
                        // overwrites the earlier.
                        tupleIndices[tupleIndex] = colSortDir.TupleIndex;
                    }

                    ResultColumnValueSorter columnValueSorter = new ResultColumnValueSorter(Result, HasRows, HasColumns, columnSortDirections);
                    Result = columnValueSorter.Sort();
                    foreach (TupleSortDirection appliedSortDir in columnValueSorter.AppliedSortDirections)
                    {
                        // Applied directions come back in sorted-result indices and are turned
                        // back into original indices, so AppliedColumnSortDirections matches the
                        // caller's numbering.
                        appliedSortDir.TupleIndex = tupleIndices[appliedSortDir.TupleIndex];
                    }
                    AppliedColumnSortDirections = columnValueSorter.AppliedSortDirections;
                }
                else
                {
                    ResultColumnValueSorter columnValueSorter = new ResultColumnValueSorter(Result, HasRows, HasColumns, ColumnSortDirections);
                    Result = columnValueSorter.Sort();
                    AppliedColumnSortDirections = columnValueSorter.AppliedSortDirections;
                }
            }
            else
            {
                AppliedColumnSortDirections = new List<TupleSortDirection>();
            }

            Debug.Assert(Result != null);

            int axisInd = 0;

            IDictionary<int, int> columnsInferredOrdinalsMap = new Dictionary<int, int>();
            // Stays 1 without a column axis, so dividing by it leaves the cell ordinal as the row
            // ordinal.
            int columnCount = 1;
            
            if (HasColumns)
            {
                // The column axis is Axes[0] when present; axisInd then moves to 1 so the row axis
                // is read from Axes[1].
                Axis columnAxis = Result.Axes[axisInd];
                Axis originalColumnAxis = OriginalResult.Axes[axisInd];
                
                IList<int> columnOrdinals = InitializeColumnHeaders(columnAxis, originalColumnAxis);
                for (int i = 0; i < columnOrdinals.Count; i++)
                {
                    int columnOrdinal = columnOrdinals[i];
                    // Maps a source column ordinal to its display position; Dictionary.Add throws
                    // if the factory reports the same ordinal twice.
                    columnsInferredOrdinalsMap.Add(columnOrdinal, i);
                }

                axisInd++;
                columnCount = columnAxis.Tuples.Count;
            }

            IDictionary<int, int> rowsInferredOrdinalsMap = new Dictionary<int, int>();

            if (HasRows)
            {
                Axis rowAxis = Result.Axes[axisInd];
                Axis originalRowAxis = OriginalResult.Axes[axisInd];
                
                IList<int> rowOrdinals = InitializeRowHeaders(rowAxis, originalRowAxis);
                for (int i = 0; i < rowOrdinals.Count; i++)
                {
                    int rowOrdinal = rowOrdinals[i];
                    rowsInferredOrdinalsMap.Add(rowOrdinal, i);
                }
            }

            ArrayListCollection<TableViewResultCell> resCells = new ArrayListCollection<TableViewResultCell>();
            
            for (int i = 0; i < Result.Cells.Count; i++)
            {
                Cell cell = Result.Cells[i];
                object val ; 
				// TryGetValue leaves null when the property is missing, so Value or FormattedValue
				// may be null.
				cell.Properties.TryGetValue("Value", out val);
				
				object fVal;
				cell.Properties.TryGetValue("FmtValue", out fVal);
                
                int ordinal = cell.CellOrdinal;

                Type type = cell.DataType;

                if (HasColumns)
                {
                    // Cell ordinals are row * columnCount + column. With 3 columns, ordinal 7 is
                    // row 2, column 1; if column 1 is shown at position 2, the ordinal becomes 2 *
                    // 3 + 2 = 8.
                    int columnOrdinal = ordinal % columnCount;
                    int inferredColumnOrdinal = columnsInferredOrdinalsMap[columnOrdinal];
                    if (columnOrdinal != inferredColumnOrdinal)
                    {
                        ordinal = (ordinal / columnCount) * columnCount + inferredColumnOrdinal;
                    }
                }

                if (HasRows)
                {
                    // Works on the column-adjusted ordinal, whose row part is unchanged.
                    // Continuing the example, 8 / 3 = row 2; if row 2 is shown first, the ordinal
                    // becomes 0 * 3 + 2 = 2.
                    int rowOrdinal = ordinal / columnCount;
                    int inferredRowOrdinal = rowsInferredOrdinalsMap[rowOrdinal];
                    if (rowOrdinal != inferredRowOrdinal)
                    {
                        int columnOrdinal = ordinal % columnCount;
                        ordinal = inferredRowOrdinal * columnCount + columnOrdinal;
                    }
                }

                // CellOrdinal is the display position, while ResultCellIndex keeps the index into
                // Result.Cells for reaching the source cell.
                resCells.Add(new TableViewResultCell
                                 {
                                     Value = val, 
                                     FormattedValue = (string) fVal, 
                                     CellOrdinal = ordinal, 
                                     ResultCellIndex = i, 
                                     DataType = type
                                 });
                // Assigned inside the loop, so when Result has no cells, ResultCells keeps the
                // null set at the start of Initialize.
                ResultCells = resCells;
            }

            // Cleared last, so the rebuild counts as current only after every list has been
            // filled.
            IsModified = false;
            IsInitialized = true;
            
            return;
        }


        /// <exclude />
        protected virtual IList<int> InitializeColumnHeaders(Axis columnAxis, Axis originalColumnAxis)
        {
            IList<int> columnOrdinals = new List<int>();
            
            // The CompactColumnHeaders setting chooses the super-compact factory for columns,
            // otherwise the standard one; both take the same arguments.
            if(ViewSettings.CompactColumnHeaders)
            {
               ColumnHeadersFactory = new TableSuperCompactViewHeadersFactory(columnAxis, originalColumnAxis, HeaderCellsLayoutOrientation.Horizontal,
                                                                     ViewSettings.IsParentInFrontForColumns,
                                                                     columnOrdinals);

            }
            else
            {
                ColumnHeadersFactory = new TableViewHeadersFactory(columnAxis, originalColumnAxis, HeaderCellsLayoutOrientation.Horizontal,
                                                              ViewSettings.IsParentInFrontForColumns,
                                                              columnOrdinals);
            }

            // The list is assigned through the setter, not read through the getter, so building
            // headers never re-enters Initialize; columnOrdinals holds whatever the factory wrote
            // into it.
            ColumnHeaders = ColumnHeadersFactory.CreateHeaderCells();
            
            return columnOrdinals;
        }

        /// <exclude />
        protected virtual IList<int> InitializeRowHeaders(Axis rowAxis, Axis originalRowAxis)
        {
            IList<int> rowOrdinals = new List<int>();
            
            RowHeaderLayout rowHeaderLayout = ViewSettings.RowHeaderLayout;
            
            // The inline flag is true only for SuperCompact; the Standard case passes it, so there
            // it is always false.
            bool containsInlineVerticalHeaders = rowHeaderLayout == RowHeaderLayout.SuperCompact;
            
            switch (rowHeaderLayout)
            {
                case RowHeaderLayout.Standard:
                    RowHeadersFactory = new TableViewHeadersFactory(rowAxis, originalRowAxis, HeaderCellsLayoutOrientation.Vertical, 
                                                                  containsInlineVerticalHeaders, 
                                                                  rowOrdinals);
                    break;
                
                case RowHeaderLayout.Compact:
                    // The compact factory takes no orientation or inline flag, only the axes and
                    // the ordinal list.
                    RowHeadersFactory = new TableCompactViewHeadersFactory(rowAxis, originalRowAxis, rowOrdinals);
                    break;
                
                case RowHeaderLayout.SuperCompact:
                    RowHeadersFactory = new TableSuperCompactViewHeadersFactory(rowAxis, originalRowAxis, HeaderCellsLayoutOrientation.Vertical, containsInlineVerticalHeaders, rowOrdinals);
                    break;
            }

            // rowOrdinals is returned after this call, so Initialize reads the order the factory
            // recorded while creating the cells.
            RowHeaders = RowHeadersFactory.CreateHeaderCells();

            return rowOrdinals;
        }
    }
}
