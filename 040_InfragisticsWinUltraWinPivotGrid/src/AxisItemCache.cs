/*
 * Keeps key-based snapshots of grid columns, rows and per-row cells so they can be looked up by
 * key later. CacheItems walks the column and row collections and stores each item under its Key
 * when its ShouldSerialize returns true. For rows whose ShouldSerializeCells returns true, it also
 * builds a RowCellCache of that row's serializable cells, keyed by column key. The three
 * dictionaries are created lazily and set back to null by ClearCache, so every lookup and every
 * HasCached property treats a null dictionary as empty. Caching again under an existing key
 * replaces the earlier entry rather than throwing.
 */
using System.Collections.Generic;

using Infragistics.Win.UltraWinPivotGrid.Data;

namespace Infragistics.Win.UltraWinPivotGrid
{
    namespace Internal
    {
        internal class AxisItemCache
        {
            #region AxisItemCache Fields

            /// <summary>
            /// Columns keyed by their Key. Null until the first non-null column is cached, and null
            /// again after ClearCache.
            /// </summary>
            Dictionary<string, PivotGridColumn> columns;
            Dictionary<string, PivotGridRow> rows;
            /// <summary>
            /// Per-row cell caches keyed by row Key. Each value holds that row's cells keyed by
            /// column Key, so a cell lookup takes two dictionary hits.
            /// </summary>
            Dictionary<string, RowCellCache> cells;

            #endregion // AxisItemCache Fields

            #region AxisItemCache Properties

            /// <summary>
            /// False both when the dictionary is null (never created or cleared) and when it exists
            /// but is empty. The Remove methods rely on this to skip null dictionaries.
            /// </summary>
            public bool HasCachedColumns { get { return columns != null && columns.Count > 0; } }
            public bool HasCachedRows { get { return rows != null && rows.Count > 0; } }
            public bool HasCachedCells { get { return cells != null && cells.Count > 0; } }

            #endregion AxisItemCache Properties

            #region Methods
            // Public Methods

            public void CacheItems(PivotGridColumnsCollection columns, PivotGridRowsCollection rows)
            {
                CacheItems(columns);
                CacheItems(rows);
            }

            void CacheItems(PivotGridColumnsCollection columns)
            {
                int num = columns.Count;
                for (int i = 0; i < num; i++)
                {
                    var column = columns[i, false];
                    // Null items are skipped and never cause the dictionary to be created.
                    if (column != null)
                    {
                        string key = column.Key;
                        if (this.columns == null)
                        {
                            this.columns = new Dictionary<string, PivotGridColumn>();
                        }
                        else if (this.columns.ContainsKey(key))
                        {
                            // Any existing entry under the same key is removed before the
                            // ShouldSerialize check. A column cached again that no longer passes
                            // the check therefore leaves no stale entry, and the later Add cannot
                            // throw on a duplicate key.
                            this.columns.Remove(key);
                        }

                        if (column.ShouldSerialize())
                        {
                            this.columns.Add(key, column);
                        }
                    }
                }
            }

            void CacheItems(PivotGridRowsCollection rows)
            {
                int num = rows.Count;
                for (int i = 0; i < num; i++)
                {
                    var row = rows[i, false];
                    if (row != null)
                    {
                        string key = row.Key;
                        if (this.rows == null)
                        {
                            this.rows = new Dictionary<string, PivotGridRow>();
                        }
                        else if (this.rows.ContainsKey(key))
                        {
                            this.rows.Remove(key);
                        }

                        if (row.ShouldSerialize())
                        {
                            this.rows.Add(key, row);
                        }

                        // The cell check is independent of the row check. A row that is not itself
                        // cached can still have its cells cached, and the reverse.
                        if (row.ShouldSerializeCells())
                        {
                            CacheCells(row);
                        }
                    }
                }
            }

            /// <summary>
            /// Builds a fresh RowCellCache for one row and replaces any earlier cache for that row,
            /// so cells that are no longer serializable disappear. A row with no serializable cells
            /// still gets an empty entry: TryGetRowCellCache reports it as found while TryGetCell
            /// returns false.
            /// </summary>
            void CacheCells(PivotGridRow row)
            {
                PivotGridCellsCollection cells = row.Cells;
                string key = row.Key;
                if (this.cells == null)
                {
                    this.cells = new Dictionary<string, RowCellCache>();
                }
                else if (this.cells.ContainsKey(key))
                {
                    this.cells.Remove(key);
                }

                RowCellCache sorter = new RowCellCache();
                foreach (PivotGridCell cell in cells)
                {
                    if (cell.ShouldSerialize())
                    {
                        sorter.CacheCell(cell);
                    }
                }

                this.cells.Add(key, sorter);
            }

            /// <summary>
            /// Stores a column under a caller-chosen key, which need not equal column.Key, and
            /// overwrites any existing entry. Unlike CacheItems, it does not check ShouldSerialize.
            /// </summary>
            public void CacheColumn(string key, PivotGridColumn column)
            {
                PivotGridColumn existing = null;
                if (TryGetColumn(key, out existing))
                {
                    RemoveColumn(key);
                }
                if (columns == null)
                {
                    columns = new Dictionary<string, PivotGridColumn>();
                }
                columns.Add(key, column);
            }

            /// <summary>
            /// All three caches are cleared by default; pass false for any of them to keep it.
            /// Clearing drops the dictionary reference, so the next cache call allocates a new one.
            /// </summary>
            public void ClearCache(bool clearColumns = true, bool clearRows = true, bool clearCells = true)
            {
                if (clearColumns)
                {
                    ClearColumnCache();
                }
                if (clearRows)
                {
                    ClearRowCache();
                }
                if (clearCells)
                {
                    ClearCellCache();
                }
            }

            void ClearColumnCache()
            {
                columns = null;
            }

            void ClearRowCache()
            {
                rows = null;
            }

            void ClearCellCache()
            {
                cells = null;
            }

            #region ICached Methods

            public bool TryGetColumn(string key, out PivotGridColumn column)
            {
                column = null;
                if (columns == null)
                {
                    return false;
                }
                return columns.TryGetValue(key, out column);
            }

            public bool TryGetRow(string key, out PivotGridRow row)
            {
                row = null;
                if (rows == null)
                {
                    return false;
                }
                return rows.TryGetValue(key, out row);
            }

            public bool TryGetRowCellCache(string rowKey, out RowCellCache cache)
            {
                cache = null;
                if (cells == null)
                {
                    return false;
                }
                return cells.TryGetValue(rowKey, out cache);
            }

            /// <summary>
            /// Looks up the row's RowCellCache by row key, then the cell by column key, and returns
            /// false if either is missing. Example: if row "A" is cached with only column "X",
            /// TryGetCell("A", "Y") returns false and cell stays null.
            /// </summary>
            public bool TryGetCell(string rowKey, string columnKey, out PivotGridCell cell)
            {
                cell = null;

                RowCellCache cache = null;
                if (!TryGetRowCellCache(rowKey, out cache))
                    return false;

                cell = cache[columnKey];

                return cell != null;
            }

            #endregion // ICached Methods

            #endregion // Methods
            #region Internal Remove Methods

            /// <summary>
            /// Returns true only when an entry was actually removed. A null or empty dictionary, or
            /// an unknown key, gives false.
            /// </summary>
            internal bool RemoveRow(string key)
            {
                if (!HasCachedRows)
                    return false;

                if (!rows.ContainsKey(key))
                    return false;

                rows.Remove(key);
                return true;
            }

            internal bool RemoveColumn(string key)
            {
                if (!HasCachedColumns)
                    return false;

                if (!columns.ContainsKey(key))
                    return false;

                columns.Remove(key);
                return true;
            }

            /// <summary>
            /// Removes one cell from a row's cache and leaves the row's RowCellCache in place, even
            /// if it becomes empty.
            /// </summary>
            internal bool RemoveCell(string rowKey, string columnKey)
            {
                if (!HasCachedCells)
                    return false;

                RowCellCache cache = null;
                if (!TryGetRowCellCache(rowKey, out cache))
                    return false;

                return cache.Remove(columnKey);
            }

            #endregion // Internal Remove Methods

            #region RowCellCache Class

            /// <summary>
            /// Holds one row's cells keyed by their column's Key. The dictionary is created on the
            /// first non-null cell.
            /// </summary>
            internal class RowCellCache
            {
                Dictionary<string, PivotGridCell> cells;

                public void CacheCell(PivotGridCell cell)
                {
                    if (cell == null)
                        return;

                    // The key comes from the cell's column, so two cells that share a column key
                    // overwrite each other and the later one wins.
                    string key = cell.Column.Key;
                    if (cells == null)
                    {
                        cells = new Dictionary<string, PivotGridCell>();
                    }
                    else if (cells.ContainsKey(key))
                    {
                        cells.Remove(key);
                    }
                    cells.Add(key, cell);
                }

                #region Items

                /// <summary>
                /// does a lookup on its internal key-value store
                /// </summary>
                public PivotGridCell this[PivotGridColumn column]
                {
                    get
                    {
                        if (column != null)
                        {
                            // Looks up by the column's Key, so any column object with the same key
                            // finds the cell. A null column gives null.
                            return this[column.Key];
                        }
                        return null;
                    }
                }

                public PivotGridCell this[string columnKey]
                {
                    get 
                    {
                        // A missing key gives null rather than an exception, because TryGetValue
                        // leaves cell at its default.
                        if (cells == null || cells.Count == 0)
                        {
                            return null;
                        }
                        PivotGridCell cell = null;
                        cells.TryGetValue(columnKey, out cell);
                        return cell;
                    }
                }

                /// <summary>
                /// hacky way to do quick removes :)
                /// </summary>
                internal bool Remove(string columnKey)
                {
                    if (cells == null || !cells.ContainsKey(columnKey))
                        return false;

                    cells.Remove(columnKey);
                    return true;
                }

                #endregion // Items
            }

            #endregion // RowCellCache Class
        }
    }
}
