/*
 * Holds query results in column form. InMemoryDataTable keeps a list of untyped column objects, a
 * row count and two flags, and GetDataColumn casts an entry back to DataColumn. A DataColumn
 * stores its data in up to three parallel arrays: labels for text and dates, values for numbers,
 * and cells for per-row cell objects. Each copy, truncate and insert operation treats the three
 * arrays alike and leaves a null array null. WidgetDataResult and WidgetResourceResult are plain
 * holders that pair a result with a widget or wrap a dictionary.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public class InMemoryDataTable
    {
        /// <summary>
        /// The list passed to the constructor is kept by reference and returned as is by
        /// DataColumns, so later changes by either side are seen by both.
        /// </summary>
        private List<object> dataColumns;
        /// <summary>
        /// RowCount is taken as given from the constructor; it is not derived from or checked
        /// against the lengths of the column arrays.
        /// </summary>
        public int RowCount { get; private set; }
        public bool HasTotalsRow { get; private set; }
        public bool Truncated { get; private set; }

        public int ColumnCount
        {
            get { return dataColumns.Count; }
        }

        public InMemoryDataTable(List<object> columns, int rows, bool totalsRow, bool truncated)
        {
            dataColumns = columns;
            RowCount = rows;
            HasTotalsRow = totalsRow;
            Truncated = truncated;
        }

        public DataColumn GetDataColumn(int index)
        {
            // Throws InvalidCastException when the entry is not a DataColumn and
            // ArgumentOutOfRangeException for an index outside the list.
            return (DataColumn)dataColumns[index];
        }

        public List<object> DataColumns
        {
            get { return dataColumns; }
        }
    }

    public class WidgetDataResult
    {
        public Widget Widget { get; set; }
        public IDataTableResult Result { get; set; }
    }

    public class WidgetResourceResult
    {
        public WidgetResourceResult(Dictionary<string, object> result)
        {
            Result = result;
        }

        public Dictionary<string, object> Result { get; set; }
    }

    public class DataColumn
    {
        public string name;
        public string label;
        public DashboardDataType type;
        public object[] labels;
        public double[] values;
        public object[] cells;
        public bool IsTotalColumn { get; set; }
        /// <summary>
        /// Used by Clone, ShallowClone and TruncatedCopy, which then fill every field themselves.
        /// </summary>
        private DataColumn() { }

        public DataColumn(string colName, string colLabel, DashboardDataType colType)
        {
            this.name = colName;
            this.label = colLabel;
            this.type = colType;
        }

        public DataColumn(IReadOnlyDictionary<string, object> json)
        {
            this.type = DashboardEnumDeserialization.ReadDataType(JsonUtility.LoadString(json, "Type"));
            this.name = JsonUtility.LoadString(json, "Name");
            this.label = JsonUtility.LoadString(json, "Label");
            if (JsonUtility.ContainsKey(json, "Labels"))
            {

                // Date, DateTime and Time labels are read with the timezone flag set, which
                // matches the flag ToJson uses when writing them.
                bool isDateTimeWithTimezone = type == DashboardDataType.Date ||
                                              type == DashboardDataType.DateTime ||
                                              type == DashboardDataType.Time;
                this.labels = NativeDataLayerUtility.GetJsonObjectArray(json, "Labels", isDateTimeWithTimezone);
            }

            if (JsonUtility.ContainsKey(json, "Values"))
                this.values = NativeDataLayerUtility.GetJsonDoubleArray(json, "Values");

            CPList cells = JsonUtility.ContainsKey(json, "Cells") ? NativeDataLayerUtility.GetJsonList(json, "Cells") : null;
            if (cells != null)
            {
                int cellsCount = cells.Count;
                this.cells = new object[cellsCount];
                for (int i = 0; i < cellsCount; ++i)
                {
                    IReadOnlyDictionary<string, object> cellJson = NativeDataLayerUtility.GetJsonObject(cells[i]);
                    string cellType = JsonUtility.LoadString(cellJson, "_type");
                    // A cell with an unrecognised "_type" leaves its slot null, so the cells array
                    // can contain nulls.
                    if (cellType == "TableCellType")
                        this.cells[i] = new TableCell(cellJson);
                    else if (cellType == "HierarchyCellType")
                        this.cells[i] = new HierarchyCell(cellJson);
                }
            }
            IsTotalColumn = JsonUtility.LoadBool(json, "IsTotalColumn");
        }

        public object GetObjectValue(int row)
        {
            // values wins when both arrays exist, and the double is boxed by WrapDouble. With
            // neither array set, this throws NullReferenceException.
            if (this.values != null)
                return NativeDataLayerUtility.WrapDouble(this.values[row]);

            return this.labels[row];
        }

        public DataColumn Clone()
        {
            // Each array goes through the copy helpers, whereas ShallowClone puts the same array
            // references into the new column, so writes into one column's arrays show in the
            // other.
            DataColumn col = new DataColumn();
            col.name = this.name;
            col.label = this.label;
            col.type = this.type;
            if (this.labels != null)
                col.labels = NativeDataLayerUtility.CopyObjectArray(this.labels);

            if (this.values != null)
                col.values = NativeDataLayerUtility.CopyDoubleArray(this.values);

            if (this.cells != null)
                col.cells = NativeDataLayerUtility.CopyObjectArray(this.cells);

            col.IsTotalColumn = IsTotalColumn;
            return col;
        }

        public DataColumn ShallowClone()
        {
            return new DataColumn
            {
                name = name,
                label = label,
                type = type,
                labels = labels,
                values = values,
                cells = cells,
                IsTotalColumn = IsTotalColumn,
            };
        }

        /// <summary>
        /// Builds a new column from truncated arrays and leaves this column unchanged; Truncate
        /// below replaces this column's own arrays instead.
        /// </summary>
        public DataColumn TruncatedCopy(int maxRows)
        {
            DataColumn col = new DataColumn();
            col.name = this.name;
            col.label = this.label;
            col.type = this.type;
            if (this.labels != null)
                col.labels = NativeDataLayerUtility.TruncateObjectArray(this.labels, maxRows);

            if (this.values != null)
                col.values = NativeDataLayerUtility.TruncateDoubleArray(this.values, maxRows);

            if (this.cells != null)
                col.cells = NativeDataLayerUtility.TruncateObjectArray(this.cells, maxRows);

            col.IsTotalColumn = IsTotalColumn;
            return col;
        }

        public void Truncate(int maxRows)
        {
            if (labels != null)
                labels = NativeDataLayerUtility.TruncateObjectArray(labels, maxRows);

            if (values != null)
                values = NativeDataLayerUtility.TruncateDoubleArray(values, maxRows);

            if (cells != null)
                cells = NativeDataLayerUtility.TruncateObjectArray(cells, maxRows);
        }

        /// <summary>
        /// Writes labels and values, but builds "Cells" from the table instead of from this.cells.
        /// The row count is the length of values, else of labels, else 0, and each row's cell at
        /// columnIndex is serialized. For example, a column with 3 values writes the cells of rows
        /// 0, 1 and 2, while a column with no arrays writes no "Cells" key.
        /// </summary>
        public Dictionary<string, object> ToJson(IDataTable table, int columnIndex)
        {
            var jsonObject = new Dictionary<string, object>();
            jsonObject["Type"] = DashboardEnumSerialization.WriteDataType(this.type);
            JsonUtility.SaveObject(jsonObject, "Name", this.name);
            JsonUtility.SaveObject(jsonObject, "Label", this.label);
            bool isDateTimeWithTimezone = type == DashboardDataType.Date ||
                                          type == DashboardDataType.DateTime ||
                                          type == DashboardDataType.Time;
            JsonUtility.SaveObjectArray(jsonObject, "Labels", this.labels, isDateTimeWithTimezone);
            JsonUtility.SaveDoubleArray(jsonObject, "Values", this.values);
            int rows = this.values != null ? this.values.Length : this.labels != null ? this.labels.Length : 0;
            if (rows > 0)
            {
                List<object> cells = new List<object>();
                for (int i = 0; i < rows; ++i)
                {
                    var cell = table.GetCell(i, columnIndex);
                    cells.Add(cell.ToJson());
                }
                jsonObject["Cells"] = cells;
            }

            JsonUtility.SaveBool(jsonObject, "IsTotalColumn", IsTotalColumn);
            return jsonObject;
        }

        public static DataColumn CreateWithValues(string colName, string colLabel, DashboardDataType colType, double[] cValues)
        {
            DataColumn column = new DataColumn(colName, colLabel, colType);
            column.values = cValues;
            return column;
        }

        /// <summary>
        /// Inserts the other column's data only into arrays this column already has; an array that
        /// is null here stays null even when the other column has data for it.
        /// </summary>
        public void InsertDataOfDataColumnAtIndex(DataColumn other, int insertAtIndex)
        {
            if (labels != null)
                labels = NativeDataLayerUtility.InsertObjectArrayIntoAnother(labels, other.labels, insertAtIndex);

            if (values != null)
                values = NativeDataLayerUtility.InsertDoubleArrayIntoAnother(values, other.values, insertAtIndex);

            if (cells != null)
                cells = NativeDataLayerUtility.InsertObjectArrayIntoAnother(cells, other.cells, insertAtIndex);
        }

        /// <summary>
        /// Each of the two schema-based constructors fills only one array, labels or values, and
        /// leaves the other array and cells null.
        /// </summary>
        public DataColumn(TableSchemaColumn column, object[] labelsArray)
        {
            name = column.Name;
            label = column.Label;
            labels = labelsArray;
            type = column.Type;
            IsTotalColumn = column.IsTotalColumn;
        }

        public DataColumn(TableSchemaColumn column, double[] valuesArray)
        {
            name = column.Name;
            label = column.Label;
            values = valuesArray;
            type = column.Type;
            IsTotalColumn = column.IsTotalColumn;
        }
    }
}
