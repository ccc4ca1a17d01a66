/*
 * Presents another IDataTable with some columns renamed or hidden according to a rename map. The
 * constructor builds view-side copies of the column description and data column lists, replaces
 * renamed entries with renamed copies, removes hidden entries, and records in columnMapping which
 * wrapped column each view index stands for. Value, cell and formatted-value reads go through that
 * mapping to the wrapped table. Columns, GetColumn, GetDataColumn and ToJson use the view's own
 * lists, while row count, truncation and totals are read live from the wrapped table.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer {
    public class DataTableView : IDataTable {
        private readonly IDataLayerContext context;
        private readonly IDataTable dataTable;
        /// <summary>
        /// Maps an original column name to a new name, or to a null value that marks the column as
        /// hidden; names not in the map pass through unchanged.
        /// </summary>
        private readonly CPDictionary renameMap;
        private readonly List<TableColumn> tableColumnList;
        private readonly List<object> dataColumnList;
        /// <summary>
        /// Each index is a view column and each value is the wrapped table's column index; only the
        /// first ColumnCount slots are meaningful.
        /// </summary>
        private readonly int[] columnMapping;
        private readonly int dimensionColumnCount;
        public DataTableView(IDataLayerContext context, IDataTable dataTable, CPDictionary renameMap) {
            this.context = context;
            this.dataTable = dataTable;
            this.renameMap = renameMap;

            this.tableColumnList = new List<TableColumn>();
            this.tableColumnList.AddRange(dataTable.Columns);
            this.dataColumnList = new List<object>();
            this.columnMapping = new int[dataTable.Columns.Count];
            for (var i = 0; i < dataTable.Columns.Count; i++) {
                dataColumnList.Add(dataTable.GetDataColumn(i));
            }

            CPList columnsToRemove = new CPList();

            this.dimensionColumnCount = dataTable.GetDimensionColumnCount();
            //we create a separate list with the columns to remove so we can keep index order valid.
            int excludedColumnCount = 0;
            // The slot for the current view position is written before the exclusion check, so an
            // excluded column's slot is overwritten by the next column: for A, B, C with B hidden,
            // the writes are [0]=0, [1]=1, then [1]=2, which gives 0 and 2 for the two view
            // columns.
            for (int i = 0; i < dataTable.Columns.Count; i++) {
                string oldName = dataTable.Columns[i].Name;
                columnMapping[i - excludedColumnCount] = i;
                if (renameMap.ContainsKey(oldName)) {
                    object resultName = renameMap.Get(oldName);
                    if (NativeNullableUtility.IsNull(resultName)) {
                        //this means the column is excluded
                        columnsToRemove.Add(i);
                        excludedColumnCount++;
                    } else if ((string)resultName != oldName) {
                        string newName = (string)resultName;
                        // The column description is rebuilt from its JSON form, so the rename
                        // lands on a new column object rather than on the one held in the wrapped
                        // table's Columns.
                        TableColumn oldTableColumn = DataTableBase.TableColumnFromJson(tableColumnList[i].ToJson());
                        oldTableColumn.Name = newName;
                        // A renamed pivot measure becomes a plain reference to the new name: its
                        // source and value fields stop being calculated and drop their
                        // expressions.
                        if (oldTableColumn is PivotMeasureColumn) {
                            PivotMeasureColumn pivotMeasure = (PivotMeasureColumn) oldTableColumn;
                            pivotMeasure.SourceField.IsCalculated = false;
                            pivotMeasure.SourceField.Expression = null;
                            pivotMeasure.SourceField.FieldName = newName;
                            pivotMeasure.ValueField.IsCalculated = false;
                            pivotMeasure.ValueField.Expression = null;
                            pivotMeasure.ValueField.FieldName = newName;

                        }
                        tableColumnList[i] = oldTableColumn;
                        DataColumn oldDataColumn = (DataColumn) dataColumnList[i];
                        // The data column is likewise cloned before its name changes.
                        DataColumn clonedColumn = oldDataColumn.ShallowClone();
                        clonedColumn.name = newName;
                        dataColumnList[i] = clonedColumn;
                    }
                } 
            }

            //remove the columns marked to be removed
            for (int i = columnsToRemove.Count - 1; i >= 0; i -= 1) {
                // Removing from the highest index down keeps the lower recorded indices valid,
                // since each removal shifts only later entries.
                int columnIndexToRemove = (int)columnsToRemove[i];
                tableColumnList.RemoveAt(columnIndexToRemove);
                dataColumnList.RemoveAt(columnIndexToRemove);
                // Only hiding one of the leading dimension columns lowers this count.
                if (columnIndexToRemove < dataTable.GetDimensionColumnCount()) {
                    dimensionColumnCount--;
                }
            }
        }
        public int ColumnCount {
            get {
                return this.tableColumnList.Count;
            }
        }
        public int RowCount {
            get {
                return this.dataTable.RowCount;
            }
        }
        public bool Truncated {
            get {
                return this.dataTable.Truncated;
            }
        }
        public List<TableColumn> Columns {
            get {
                return this.tableColumnList;
            }
        }
        public List<Field> TransposedFields {
            get {
                return this.dataTable.TransposedFields;
            }
        }
        public TableCell GetCell(int row, int column) {
            // Reads go to the wrapped table at the mapped index, not to the renamed data column
            // copies held by the view.
            return this.dataTable.GetCell(row, this.columnMapping[column]);
        }
        public TableColumn GetColumn(int index) {
            return this.tableColumnList[index];
        }
        public DataColumn GetDataColumn(int index) {
            return (DataColumn) this.dataColumnList[index];
        }
        public int GetDimensionColumnCount() {
            return dimensionColumnCount;
        }
        public string GetFormattedValue(int row, int column) {
            return this.dataTable.GetFormattedValue(row, this.columnMapping[column]);
        }
        public object GetValue(int row, int column) {
            return this.dataTable.GetValue(row, this.columnMapping[column]);
        }
        public bool HasTotalsRow() {
            return this.dataTable.HasTotalsRow();
        }
        /// <summary>
        /// The sort indices are handed to the wrapped table unchanged, without going through
        /// columnMapping, and the sorted result is wrapped again with the same rename map.
        /// </summary>
        public IDataTable SortedTable(int[] sortMapping, int[] sortOrder) {
            IDataTable result = this.dataTable.SortedTable(sortMapping, sortOrder);
            return new DataTableView(context, result, this.renameMap);
        }
        public Dictionary<string, object> ToJson() {
            // Serialises by building a DataTable over the view's own renamed and filtered lists,
            // so the output shows the view's names and leaves out hidden columns; TransposedFields
            // is not passed to it.
            return new DataTable(context, this.tableColumnList, dataColumnList, this.RowCount, this.HasTotalsRow()).ToJson();
        }
        public void TruncateIfNeeded(int maxCells) {
            // Truncation happens on the wrapped table, and because RowCount and Truncated are read
            // from it, the view reflects the change.
            this.dataTable.TruncateIfNeeded(maxCells);
        }
    }
}
