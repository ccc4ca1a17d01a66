/*
 * Holds an in-memory table as two parallel lists: Columns describes each column, and DataColumns
 * holds the matching DataColumn with the values, so index i in one list pairs with index i in the
 * other. Values are read through GetValue, which picks numeric or label storage per column.
 * GetCell and GetFormattedValue build display text on top of GetValue, and subclasses can replace
 * both. The JSON constructor and ToJson mirror each other over RowCount, TotalsRow, Truncated,
 * Columns, DataColumns and TransposedFields, and ToJson also writes a Type supplied by the
 * subclass. TruncateIfNeeded shrinks the table in place to fit a cell budget.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer {
    /// <summary>
    /// This class represents a full table in memory that can be sorted.
    /// </summary>
    public abstract class DataTableBase : IDataTable {
        /// <summary>
        /// Items are typed as object, but every reader here casts each entry to DataColumn, so only
        /// DataColumn instances may be stored.
        /// </summary>
        public List<object> DataColumns {
            get;
            set;
        }

        // row count not including the totals row.
        public int RowCount {
            get;
            protected set;
        }

        public bool Truncated {
            get;
            set;
        }

        /// <summary>
        /// Columns in this data table, in order.
        /// </summary>
        public List<TableColumn> Columns {
            get;
            set;
        }

        /// <summary>
        /// Fields which establish the meaning of rows of this table. Typically for use with transposed dimensions.
        /// </summary>
        public List<Field> TransposedFields {
            get;
            set;
        }
        /// <summary>
        /// Every other constructor chains here, so a new table always starts out not truncated.
        /// </summary>
        protected DataTableBase() {
            this.Truncated = false;
        }
        public DataTableBase(List<TableColumn> columnList, List<object> data, int numberOfRows, bool hasTotalsRow) : this() {
            this.Columns = columnList;
            this.DataColumns = data;
            this.RowCount = numberOfRows;
            this.TotalsRow = hasTotalsRow;
        }
        /// <summary>
        /// Rebuilds the table from a dictionary shaped like the one ToJson produces; the Type key
        /// that ToJson writes is not read here.
        /// </summary>
        protected DataTableBase(IReadOnlyDictionary<string, object> json) : this() {
            RowCount = JsonUtility.LoadInt(json, "RowCount");
            TotalsRow = JsonUtility.LoadBool(json, "TotalsRow");
            Truncated = JsonUtility.LoadBool(json, "Truncated");
            // Initialize 'Columns':
            this.Columns = new List<TableColumn>();
            CPList jsonColumns = NativeDataLayerUtility.GetJsonList(json, "Columns");
            int count = jsonColumns.Count;
            for (int i = 0; i < count; i++) {
                TableColumn column = DataTableBase.TableColumnFromJson(NativeDataLayerUtility.GetJsonObject(jsonColumns[i]));
                // TableColumnFromJson returns null for a _type it does not recognise, and such
                // columns are dropped, which can leave Columns shorter than DataColumns.
                if(column != null)
                    this.Columns.Add(column);
            }
            // Initialize 'DataColumns':
            this.DataColumns = new List<object>();
            CPList dataColumns = NativeDataLayerUtility.GetJsonList(json, "DataColumns");
            count = dataColumns.Count;
            for (int i = 0; i < count; i++) {
                this.DataColumns.Add(new DataColumn(NativeDataLayerUtility.GetJsonObject(dataColumns[i])));
            }
            // Initialize 'TransposedFields':
            this.TransposedFields = new List<Field>();
            CPList transposedFields = NativeDataLayerUtility.GetJsonList(json, "TransposedFields");

            // TransposedFields is optional in the input; when the list is absent, the table still
            // ends up with an empty list rather than null.
            if (transposedFields != null) {
                for (var i = 0; i < transposedFields.Count; i++) {
                    TransposedFields.Add(new Field(NativeDataLayerUtility.GetJsonObject(transposedFields[i])));
                }
            }
        }

        /// <summary>
        /// Picks the concrete column class from the _type string, which has nine recognised names;
        /// any other value returns null, so callers must handle a null result.
        /// </summary>
        public static TableColumn TableColumnFromJson(IReadOnlyDictionary<string, object> tcJson) {
            TableColumn result = null;
            string type = JsonUtility.LoadString(tcJson, "_type");
            if (type == "TableColumnType") {
                result = new TableColumn(tcJson);
            } else if (type == "FieldTableColumnType") {
                result = new FieldTableColumn(tcJson);
            } else if (type == "ComputedColumnType") {
                result = new ComputedColumn(tcJson);
            } else if (type == "PivotDimensionColumnType") {
                result = new PivotDimensionColumn(tcJson);
            } else if (type == "PivotMeasureColumnType") {
                result = new PivotMeasureColumn(tcJson);
            } else if (type == "PivotDateDimensionColumnType") {
                result = new PivotDateDimensionColumn(tcJson);
            } else if (type == "PivotAdhocColumnType") {
                result = new PivotAdhocColumn(tcJson);
            } else if (type == "XmlaHierarchyColumnType") {
                result = new XmlaHierarchyColumn(tcJson);
            } else if (type == "XmlaMeasureColumnType") {
                result = new XmlaMeasureColumn(tcJson);
            }
            return result;
        }
        public virtual Dictionary<string, object> ToJson() {
            Dictionary<string, object> result = new Dictionary<string, object>();
            JsonUtility.SaveInt(result, "RowCount", this.RowCount);
            JsonUtility.SaveBool(result, "TotalsRow", this.TotalsRow);
            JsonUtility.SaveBool(result, "Truncated", this.Truncated);
            // The Type value comes from the subclass through ResolveDataTableType.
            JsonUtility.SaveObject(result, "Type", this.ResolveDataTableType());
            // Save each column as a data column:
            List<object> jsonDataColumns = new List<object>();
            int count = DataColumns.Count;
            for (int i = 0; i < count; i++) {
                // Each data column is given this table and its own index when it serialises
                // itself.
                jsonDataColumns.Add(((DataColumn) DataColumns[i]).ToJson(this, i));
            }
            result["DataColumns"] = jsonDataColumns;
            // Save column information:
            List<object> columnList = new List<object>();
            count = this.Columns.Count;
            for (int i = 0; i < count; i++) {
                columnList.Add(this.Columns[i].ToJson());
            }
            result["Columns"] = columnList;
            // Save 'TransposedFields':
            List<object> transposedFieldsList = new List<object>();
            // When TransposedFields is null, the key is left out entirely, and the JSON
            // constructor tolerates that through its null check.
            if (this.TransposedFields != null) {
                count = TransposedFields.Count;
                for (var i = 0; i < count; i++) {
                    transposedFieldsList.Add(TransposedFields[i].ToJson());
                }
                result["TransposedFields"] = transposedFieldsList;
            }
            return result;
        }

        public int ColumnCount {
            get {
                // Counts the column descriptions, not the DataColumns entries.
                return Columns.Count;
            }
        }

        public bool TotalsRow {
            get;
            set;
        }

        public TableColumn GetColumn(int index) {
            return Columns[index];
        }
        public DataColumn GetDataColumn(int index) {
            return (DataColumn)DataColumns[index];
        }
        public bool HasTotalsRow() {
            return this.TotalsRow;
        }

        /// <summary>
        /// Counts only the leading run of IHierarchyColumn columns; for hierarchy, hierarchy,
        /// measure, hierarchy the result is 2, because counting stops at the first non-hierarchy
        /// column.
        /// </summary>
        public int GetDimensionColumnCount() {
            if (this.Columns == null || this.Columns.Count == 0) {
                return 0;
            }
            int result = 0;
            int count = this.Columns.Count;
            for (var i = 0; i < count; i++) {
                if(!(this.Columns[i] is IHierarchyColumn)) {
                    break;
                }
                result++;
            }
            return result;
        }
        public object GetValue(int row, int column) {
            DataColumn dataColumn = (DataColumn) DataColumns[column];
            // A numeric column reads from its double array when that array exists; every other
            // case, including a Number column without the array, reads the label at that row.
            if (dataColumn.type == DashboardDataType.Number && dataColumn.values != null) {
                double number = dataColumn.values[row];
                // NaN and infinities are returned as null, the same as a missing value.
                if(Double.IsNaN(number) || Double.IsInfinity(number)) {
                    return null;
                }
                return NativeDataLayerUtility.ToObject(number);
            } else {
                return NativeDataLayerUtility.UnwrapNull(dataColumn.labels[row]);
            }
        }
        /// <summary>
        /// Goes through the virtual GetCell, so a subclass whose GetCell calls back into
        /// GetFormattedValue must also override this method, or the two calls would recurse.
        /// </summary>
        public virtual string GetFormattedValue(int row, int column) {
            return GetCell(row, column).FormattedValue;
        }
        public virtual void TruncateIfNeeded(int maxCells) {
            // Nothing happens when the budget is zero or negative or when the table already fits;
            // with no columns the product is zero, so any positive budget returns here before the
            // division below.
            if (maxCells <= 0 || maxCells >= ColumnCount*RowCount) {
                return;
            }
            // Integer division keeps whole rows only: 3 columns, 100 rows and maxCells 50 give 16
            // rows, which is 48 cells.
            int truncRowCount = maxCells/ColumnCount;
            for (var i = 0; i < ColumnCount; i++) {
                ((DataColumn)DataColumns[i]).Truncate(truncRowCount);
            }
            RowCount = truncRowCount;
            // The totals row is dropped along with the cut rows.
            TotalsRow = false;
            Truncated = true;
        }

        public abstract IDataTable SortedTable(int[] sortMapping, int[] sortOrder);
        private bool UseLocalTimeZone(TableColumn column) {
            if (column is FieldTableColumn) {
                Field sourceField = ((FieldTableColumn) column).SourceField;
                FieldSettings fieldSettings = sourceField == null ? null : sourceField.Settings;
                if (fieldSettings != null && fieldSettings is DateTimeFieldSettings) {
                    return ((DateTimeFieldSettings) fieldSettings).DisplayInLocalTimeZone;
                }
            }
            return false;
        }
        public virtual TableCell GetCell(int row, int column) {

            DataColumn dataColumn = (DataColumn)DataColumns[column];
            // A stored cell is returned as is, the same instance the data column holds.
            if (dataColumn.cells != null) {
                TableCell cell = (TableCell)dataColumn.cells[row];
                return cell;
            }

            // A built cell gets only FormattedValue: empty for null, numbers through
            // FormatDecimal, and anything else through ToString.
            TableCell result = new TableCell();
            object value = this.GetValue(row, column);
            if (value == null) {
                result.FormattedValue = "";
            } else if (NativeDataLayerUtility.IsNumber(value)) {
                result.FormattedValue = NativeDataLayerUtility.FormatDecimal(NativeDataLayerUtility.ToDouble(value),0,2);
            } else {
                result.FormattedValue = value.ToString();
            }
            return result;
        }
        /// <summary>
        /// Supplies the Type value that ToJson writes.
        /// </summary>
        protected abstract string ResolveDataTableType();
        private static ConditionalFormattingSpec GetConditionalFormattingSpec(TableColumn column) {
            if (column is FieldTableColumn) {
                return ((FieldTableColumn)column).SourceField == null ? null : ((FieldTableColumn)column).SourceField.ConditionalFormatting;
            } else if (column is PivotMeasureColumn) {
                return ((PivotMeasureColumn)column).ValueField == null ? null : ((PivotMeasureColumn)column).ValueField.ConditionalFormatting;
            }
            return null;
        }
    }
}
