/*
 * Extends ClientDataTable with an IDataLayerContext whose formatting service turns stored values
 * into display text. GetCell returns a cell already stored in a data column, and otherwise builds
 * one from GetValue and GetFormattedValue. GetFormattedValue likewise uses a stored formatted
 * value first, and only then formats the raw value by the column's type and formatting spec.
 * SortedTable sorts clones of the data columns and wraps them in a new DataTable with the same
 * context and the same Columns list.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;

namespace Infragistics.ReportPlus.DataLayer {
    public class DataTable : ClientDataTable {
        protected readonly IDataLayerContext context;
        public DataTable(IDataLayerContext ctx, List<TableColumn> columnList, List<object> data, int numberOfRows, bool hasTotalsRow) :
            base(columnList, data, numberOfRows, hasTotalsRow) {
            this.context = ctx;
        }
        public DataTable(IDataLayerContext ctx, List<TableColumn> columnList, List<object> data, int numberOfRows, bool hasTotalsRow, List<Field> transposedFields)
            : this(ctx, columnList, data, numberOfRows, hasTotalsRow) {
            this.context = ctx;
            TransposedFields = transposedFields;
        }
        public override IDataTable SortedTable(int[] sortMapping, int[] sortOrder) {
            List<object> sortedDataColumns = new List<object>();
            int count = DataColumns.Count;
            // Each data column is cloned, so the sorter receives copies rather than the column
            // objects this table holds.
            for (var i = 0; i < count; i++) {
                sortedDataColumns.Add(((DataColumn)DataColumns[i]).Clone());
            }
            InMemoryDataTable table = new InMemoryDataTable(sortedDataColumns, RowCount, HasTotalsRow(), Truncated);
            table = Sorter.Sort(table, sortMapping, sortOrder);
            // The result is built over the cloned column list and takes only its row count and
            // totals flag from the sorter's table; Truncated is set by initializer because the
            // constructor has no parameter for it.
            return new DataTable(context, Columns, sortedDataColumns, table.RowCount, table.HasTotalsRow) { Truncated = Truncated };
        }
        public override string GetFormattedValue(int row, int column) {
            DataColumn dataColumn = (DataColumn)DataColumns[column];
            // A formatted value already stored in a precomputed cell takes precedence over all the
            // formatting below.
            if (dataColumn.cells != null) {
                TableCell cell = (TableCell)dataColumn.cells[row];
                if (cell.FormattedValue != null) {
                    return cell.FormattedValue;
                }
            }

            object value = this.GetValue(row, column);
            TableColumn tableColumn = GetColumn(column);
            // Null values, strings and anything in a Boolean column skip the type's formatting
            // spec and are shown as plain text; null becomes an empty string, and a DateTime
            // reaching this branch is formatted as a Date with no spec and no local-time
            // conversion.
            if (value == null || value is string || tableColumn.Type == DashboardDataType.Boolean) {
                if (value is DateTime) {
                    return context.Formatting.FormatDate((DateTime)value,DashboardDataType.Date, null, false);
                } else if(value != null) {
                    return value.ToString();
                }
                return "";
            }

            DashboardDataType type = tableColumn.Type;
            IFormattingService formattingUtility = context.Formatting;
            FormattingSpec formattingSpec = tableColumn.Formatting;
            // A column without its own spec falls back to the formatting service's default spec
            // for the column type.
            if (formattingSpec == null) {
                formattingSpec = formattingUtility.GetDefaultFormattingSpec(type);
            }

            // Format the value as needed, based on the field's type:
            switch (type) {
                case DashboardDataType.Number:
                    return formattingUtility.FormatNumber((Double)value, (NumberFormattingSpec)formattingSpec, false);
                case DashboardDataType.Date:
                case DashboardDataType.Time:
                case DashboardDataType.DateTime:
                    // A date-like column can still hold a value that is not a DateTime, and that
                    // value is shown through ToString instead of the date formatter.
                    if (value is DateTime) {
                        return formattingUtility.FormatDate((DateTime)value, type, (DateFormattingSpec)formattingSpec, this.UseLocalTimeZone(tableColumn));
                    } else {
                        return value.ToString();
                    }
                case DashboardDataType.Text:
                case DashboardDataType.Boolean:
                default:
                    return value.ToString();
            }
        }
        /// <summary>
        /// Unlike the base class, a built cell carries both Value and a FormattedValue produced by
        /// this class's type-aware formatting.
        /// </summary>
        public override TableCell GetCell(int row, int column) {
            DataColumn dataColumn = (DataColumn) DataColumns[column];
            if (dataColumn.cells != null) {
                TableCell cell = (TableCell)dataColumn.cells[row];
                return cell;
            }
            return new TableCell() { Value = this.GetValue(row, column), FormattedValue = this.GetFormattedValue(row, column) };
        }
        /// <summary>
        /// Only a FieldTableColumn whose source field has DateTimeFieldSettings can turn on
        /// local-time display; any other column, a missing source field or other settings give
        /// false, and dates are then formatted as stored.
        /// </summary>
        private bool UseLocalTimeZone(TableColumn column) {
            if (column is FieldTableColumn) {
                Field sourceField = ((FieldTableColumn)column).SourceField;
                FieldSettings fieldSettings = sourceField == null ? null : sourceField.Settings;
                if (fieldSettings != null && fieldSettings is DateTimeFieldSettings) {
                    return ((DateTimeFieldSettings)fieldSettings).DisplayInLocalTimeZone;
                }
            }
            return false;
        }
        private static ConditionalFormattingSpec GetConditionalFormattingSpec(TableColumn column) {
            if (column is FieldTableColumn) {
                return ((FieldTableColumn)column).SourceField?.ConditionalFormatting;
            } else if (column is PivotMeasureColumn) {
                return ((PivotMeasureColumn)column).ValueField?.ConditionalFormatting;
            }
            return null;
        }

        /// <summary>
        /// Builds one plain TableColumn per schema entry, in schema order, copying only name, label
        /// and type; an empty schema gives an empty list.
        /// </summary>
        public static List<TableColumn> CreateColumnsFromSchema(List<TableSchemaColumn> schema) {
            List<TableColumn> columnList = new List<TableColumn>();
            int count = schema.Count;
            for (var i = 0; i < count; i++) {
                TableSchemaColumn source = schema[i];
                TableColumn column = new TableColumn();
                column.Name = source.Name;
                column.Label = source.Label;
                column.Type = source.Type;
                columnList.Add(column);
            }
            return columnList;
        }
    }
}
