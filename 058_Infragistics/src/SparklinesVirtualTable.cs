/*
 * Wraps a query result as an IDataTable laid out for sparkline grids. Its columns are the source's
 * first column, then optionally its last two value columns, then optionally a percent difference
 * column, and last a column of per-row SparklineData. The constructor builds every derived column
 * up front. GetCell and GetValue map a virtual column index back either to the source table or to
 * these cached columns. GetCompatibleTable builds a new view only when a layout option changes,
 * and SortedTable sorts the data columns into a standalone SparklinesSortedTable.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer; 
using Infragistics.ReportPlus.DataLayer.Engine;
using InfragisticsCEF;
using Infragistics.DashboardDataEngine.Web;

namespace Infragistics
{
    public class SparklinesVirtualTable : IDataTable
    {
        /// <summary>
        /// Source result, read through for the row count, the copied columns and ToJson.
        /// </summary>
        IDataTableResult _data;
        bool _displayDifference, _displayLastValues, _positiveIsRed;
        List<TableColumn> _columns;
        DataColumn _diffDataColumn, _sparklinesDataColumn;
        DashboardChartType _chartType;
        /// <summary>
        /// Runs parallel to _columns, holding the DataColumn for each virtual column in the same
        /// order; GetDataColumn and SortedTable read it.
        /// </summary>
        List<object> _dataColumns;

        public SparklinesVirtualTable(IDataTableResult data, DashboardTheme theme, DashboardChartType chartType, string noticeText,
            bool displayLastValues, bool displayDifference, bool positiveIsRed)
        {
            _data = data;
            IDataTable table = data.Table;

            _displayLastValues = displayLastValues;
            _displayDifference = displayDifference;
            _positiveIsRed = positiveIsRed;
            _chartType = chartType;
            _columns = new List<TableColumn>();
            _dataColumns = new List<object>();

            // Converted table columns: the first column of the original table, optionally the last two value columns, optionally the difference column, and the sparklines column
            _columns.Add(table.GetColumn(0));
            // FillCells fills the column's cells array when it is missing, then returns the column
            // for the data column list.
            _dataColumns.Add(FillCells(table, 0));
            if (_displayLastValues)
            {
                // Assumes the source has at least two columns, since ColumnCount - 2 must be a
                // valid index.
                _columns.Add(table.GetColumn(table.ColumnCount - 2));
                _dataColumns.Add(FillCells(table, table.ColumnCount - 2));
                _columns.Add(table.GetColumn(table.ColumnCount - 1));
                _dataColumns.Add(FillCells(table, table.ColumnCount - 1));
            }

            int cc = table.ColumnCount;
            int rc = table.RowCount;

            if (_displayDifference)
            {
                TableColumn diffCol = new TableColumn();
                diffCol.Name = "Difference";
                diffCol.Label = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SparklinesDifference);
                diffCol.Type = DashboardDataType.Number;
                NumberFormattingSpec diffFormat = (NumberFormattingSpec)DashboardModelUtils.GetDefaultFormattingSpec(DashboardDataType.Number);
                diffFormat.DecimalDigits = 2;
                diffFormat.FormatType = DashboardNumberFormattingType.Percent;
                _columns.Add(diffCol);

                // Only the final two source columns are compared.
                DataColumn last = table.GetDataColumn(cc - 2);
                DataColumn first = table.GetDataColumn(cc - 1);

                double[] diffValues = new double[rc];
                object[] cells = new object[rc];
                for (int i = 0; i < rc; i++)
                {
                    // lastValue reads column cc-1 and firstValue reads column cc-2, so the ratio
                    // is (col[cc-1] - col[cc-2]) / col[cc-2].
                    double lastValue = first.values[i];
                    double firstValue = last.values[i];
                    // For example, 80 then 100 gives (100 - 80) / 80 = 0.25. A base of 0 or NaN
                    // gives NaN instead of dividing.
                    diffValues[i] = (firstValue == 0) || double.IsNaN(firstValue) ? double.NaN : (lastValue - firstValue) / firstValue;
                    cells[i] = CreateDiffCell(diffValues[i]);
                }
                // values feeds GetValue and sorting input, and cells feeds GetCell with the
                // preformatted percent text.
                _diffDataColumn = new DataColumn("Difference", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SparklinesDifference), DashboardDataType.Number);
                _diffDataColumn.values = diffValues;
                _diffDataColumn.cells = cells;
                _dataColumns.Add(_diffDataColumn);
            }

            // add sparklines column

            object[] sparklinesColLabels = SparklineVisualization.GetLabels(table, 1, cc);
            // One label array is computed once from the table with bounds 1 and cc, and every
            // row's SparklineData shares it.
            object[] sparklinesColCells = new object[rc];
            for (int i = 0; i < rc; i++)
            {
                // When GetRowData returns null, that row's slot stays null.
                SparklineData sparkRowData = SparklineVisualization.GetRowData(data, theme, i, 1, cc, positiveIsRed);
                if (sparkRowData != null)
                {
                    sparkRowData.labels = sparklinesColLabels;
                    // The row's first-column value becomes its display text.
                    sparkRowData.displayValue = NativeStringUtility.ToString(DataTableResultHelper.GetCellValue(data, i, 0));
                    sparkRowData.chartType = chartType;
                    sparklinesColCells[i] = sparkRowData;
                }
            }

            _sparklinesDataColumn = new DataColumn("_rp_sparklines", noticeText, DashboardDataType.Text);
            // The SparklineData objects are stored in labels, not cells, so GetValue returns them
            // from labels. cells is not set here.
            _sparklinesDataColumn.labels = sparklinesColCells;

            TableColumn spark = new TableColumn();
            spark.Name = "_rp_sparklines";
            spark.Label = noticeText;
            spark.Type = DashboardDataType.Text;
            _columns.Add(spark);
            _dataColumns.Add(_sparklinesDataColumn);
        }

        public IDataTable GetUnderlyingDataTable() { return _data.Table; }

        /// <summary>
        /// Builds the cells array from table.GetCell only when the column has none, and leaves an
        /// existing array untouched.
        /// </summary>
        DataColumn FillCells(IDataTable table, int colIndex)
        {
            DataColumn col = table.GetDataColumn(colIndex);
            int rc = table.RowCount;
            if (col.cells == null)
            {
                object[] cells = new object[rc];
                for (int i = 0; i < rc; i++)
                    cells[i] = table.GetCell(i, colIndex);
                col.cells = cells;
            }
            return col;
        }

        /// <summary>
        /// Returns null when chart type and both display flags and the colour flag all match,
        /// meaning the current table can be kept. Theme and noticeText are not compared, so
        /// changing only those also yields null.
        /// </summary>
        public SparklinesVirtualTable GetCompatibleTable(DashboardTheme theme, DashboardChartType chartType, string noticeText,
            bool displayLastValues, bool displayDifference, bool positiveIsRed)
        {
            if (displayLastValues == _displayLastValues && displayDifference == _displayDifference && chartType == _chartType &&
                positiveIsRed == _positiveIsRed)
            {
                return null;
            }
            return new SparklinesVirtualTable(_data, theme, chartType, noticeText, displayLastValues, displayDifference, positiveIsRed);
        }

        /// <summary>
        /// Formats the ratio as a signed percent with two decimals: 0.25 becomes "+25.00%", 0
        /// becomes "+0.00%" and NaN becomes "". A negative value gets no "+", so its sign comes
        /// from the formatter.
        /// </summary>
        TableCell CreateDiffCell(double diffValue)
        {
            TableCell diffCell = new TableCell() { Value = diffValue };
            int DEFAULT_DECIMAL_PLACES = 2;
            string suffix = "%";
            diffCell.FormattedValue = (double.IsNaN(diffValue) ? "" : ((diffValue < 0 ? "" : "+") + NativeDataLayerUtility.FormatDecimal(diffValue * 100, DEFAULT_DECIMAL_PLACES, DEFAULT_DECIMAL_PLACES) + suffix));
            return diffCell;
        }

        #region IDataTable interface
        /// <summary>
        /// Virtual layout: 0 is the first column, 1 and 2 are the last values when enabled, then
        /// the difference, then the sparklines. Disabled columns get -1 so they never match.
        /// </summary>
        public TableCell GetCell(int row, int column)
        {
            IDataTable table = _data.Table;
            // Converted table is guaranteed to have 2 columns (sparklines and visible dimension column) + optional 2 columns (last, first values) + optional 1 (difference) column
            if (column == 0)
                return table.GetCell(row, 0);

            int lastValuesColIndex = _displayLastValues ? 1 : -1;
            int firstValuesColIndex = _displayLastValues ? 2 : -1;
            // For example, with last values off and difference on, the difference is 1 and the
            // sparklines 2. With both on they are 3 and 4, and with both off the sparklines are 1.
            int diffColIndex = _displayDifference ? (_displayLastValues ? 3 : 1) : -1;
            int sparklineColIndex = _displayDifference ? diffColIndex + 1 : (_displayLastValues ? firstValuesColIndex + 1 : 1);

            if (column == lastValuesColIndex)
                return table.GetCell(row, table.ColumnCount - 2);
            else if (column == firstValuesColIndex)
                return table.GetCell(row, table.ColumnCount - 1);
            else if (column == diffColIndex)
                return (TableCell)((object[])_diffDataColumn.cells)[row];
            else if (column == sparklineColIndex)
                return _sparklinesDataColumn.cells != null ? (TableCell)((object[])_sparklinesDataColumn.cells)[row] : new TableCell();

            // A column index past the sparklines column returns null.
            return null;
        }

        public TableColumn GetColumn(int index) { return _columns[index]; }
        
        public DataColumn GetDataColumn(int index) { return (DataColumn)_dataColumns[index]; }

        public int GetDimensionColumnCount() { return 1; }

        public string GetFormattedValue(int row, int column) { return GetCell(row, column).FormattedValue; }

        public object GetValue(int row, int column)
        {
            IDataTable table = _data.Table;

            if (column == 0)
                return table.GetValue(row, 0);

            int lastValuesColIndex = _displayLastValues ? 1 : -1;
            int firstValuesColIndex = _displayLastValues ? 2 : -1;
            // Gives the same indices as GetCell, since firstValuesColIndex + 1 is 3 when last
            // values are shown.
            int diffColIndex = _displayDifference ? (_displayLastValues ? firstValuesColIndex + 1 : 1) : -1;
            int sparklineColIndex = _displayDifference ? diffColIndex + 1 : (_displayLastValues ? firstValuesColIndex + 1 : 1);

            if (column == lastValuesColIndex)
                return table.GetValue(row, table.ColumnCount - 2);
            else if (column == firstValuesColIndex)
                return table.GetValue(row, table.ColumnCount - 1);
            else if (column == diffColIndex)
                return NativeDataLayerUtility.WrapDouble(_diffDataColumn.values[row]);
            else if (column == sparklineColIndex)
                return ((object[])_sparklinesDataColumn.labels)[row];

            return null;
        }

        public bool HasTotalsRow() { return false; }

        /// <summary>
        /// Sorts through an InMemoryDataTable built over _dataColumns. The result pairs this
        /// table's Columns with the sorted data columns, so it no longer reads through to _data.
        /// </summary>
        public IDataTable SortedTable(int[] sortMapping, int[] sortOrder)
        {
            InMemoryDataTable unsortedTable = new InMemoryDataTable(_dataColumns, RowCount, HasTotalsRow(), false);
            InMemoryDataTable sortedTable = Sorter.Sort(unsortedTable, sortMapping, sortOrder);

            return new SparklinesSortedTable(Columns, (List<object>)sortedTable.DataColumns, sortedTable.RowCount, sortedTable.HasTotalsRow);
        }

        /// <summary>
        /// Serialises the source result, not the virtual layout.
        /// </summary>
        public Dictionary<string, object> ToJson() { return _data.ToJson(); }

        /// <summary>
        /// Truncation is never applied, and Truncated always reports false.
        /// </summary>
        public void TruncateIfNeeded(int maxCells) { }

        public int ColumnCount { get { return _columns.Count; } }

        /// <summary>
        /// The row count always equals the source table's, since no rows are added or removed.
        /// </summary>
        public int RowCount { get { return _data.Table.RowCount; } }

        public bool Truncated { get { return false; } }

        public List<TableColumn> Columns { get { return _columns; } }

        public List<Field> TransposedFields { get { return null; } }
        #endregion
    }

    /// <summary>
    /// Result type of SortedTable; it passes every argument to ClientDataTable.
    /// </summary>
    public class SparklinesSortedTable : ClientDataTable
    {
        public SparklinesSortedTable(List<TableColumn> tableColumnList, List<object> dataColumnList, int numberOfRows, bool hasTotalsRow)
            : base(tableColumnList, dataColumnList, numberOfRows, hasTotalsRow)
        {

        }
    }
}
