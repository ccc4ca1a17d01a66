/*
 * Supports transposing an in-memory table. InMemoryTransposedTable exposes the source's rows as
 * columns and its columns after the first as rows. The formatter classes fix number and date text
 * to culture-independent patterns. Source column 0 supplies the new column names, and each other
 * source column becomes one row whose first cell is that column's name.
 */
using System;
using System.Linq;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DashboardModel;
using System.Globalization;


namespace Infragistics.ReportPlus.DataLayer.Engine.Transpose
{
    /// <summary>
    /// Numbers use the invariant culture, so the decimal separator is always a period, for example
    /// "1234.5".
    /// </summary>
    internal class NativeTransposeFixedFormatter : TransposeFixedFormatterBase
    {
        public override string FormatNumber(double value)
        {
            CultureInfo formatProvider = CultureInfo.InvariantCulture;
            return value.ToString(formatProvider);
        }
    }

    internal class InMemoryTransposedTable : IRawData
    {
        InMemoryDataTable _sourceTable;
        int _maxRows;

        public InMemoryTransposedTable(InMemoryDataTable inputTable, int maxRows)
        {
			_maxRows = maxRows;
			_sourceTable = inputTable;
        }

        /// <summary>
        /// One column for the names plus one per source row; a source with 3 rows gives 4 columns.
        /// </summary>
        public int GetColumnCount()
        {
			return _sourceTable.RowCount + 1;
        }

        /// <summary>
        /// Source column 0 becomes the header, so a source with 5 columns gives 4 rows. A positive
        /// maxRows caps that count (maxRows 2 gives 2), and zero or less means no cap.
        /// </summary>
        public int GetRowCount()
        {
			if (_maxRows <= 0)
			{
				return _sourceTable.ColumnCount - 1;
			}
			else
			{
				return Math.Min(_maxRows, _sourceTable.ColumnCount - 1);
			}
        }

        /// <summary>
        /// Column 0 keeps the name of source column 0. Column c is named from row c - 1 of source
        /// column 0: doubles go through FormatDecimal, dates through FormatDateTime, other values
        /// through ToString, and null becomes "&lt;null&gt;".
        /// </summary>
        public string GetColumnName(int col)
        {
			if (col == 0)
			{
				return _sourceTable.GetDataColumn(0).name;
			}
			
			object val = _sourceTable.GetDataColumn(0).GetObjectValue(col-1);
			if (val is double)
            {
				return NativeDataLayerUtility.FormatDecimal((double)val, 0, 2);
            }
            else if (val is DateTime)
            {
				return NativeDataLayerUtility.FormatDateTime((DateTime)val);
            }
            else if (val != null)
            {
                return val.ToString();
            }
			return "<null>";
        }

        /// <summary>
        /// Transposed row r reads source column r + 1 and transposed column c reads source row c -
        /// 1. Column 0 holds the source column's name instead of a value.
        /// </summary>
        public object GetDataAt(int row, int col)
        {
            if (row == 0 && col == 0)
            {
                return _sourceTable.GetDataColumn(1).name;
            }
            else if (row == 0)
            {
                return _sourceTable.GetDataColumn(row + 1).GetObjectValue(col - 1);
            }
            else if (col == 0)
            {
                return _sourceTable.GetDataColumn(row + 1).name;

            }
            else
            {
                return _sourceTable.GetDataColumn(row + 1).GetObjectValue(col - 1);
            }
        }

        public object[] GetLabelsForColumn(int columnIndex)
        {
            int rowCount = GetRowCount();
            object[] result = new object[rowCount];

            for (int i = 0; i < rowCount; i++)
            {
                result[i] = GetDataAt(i, columnIndex);
            }

            return result;
        }

        /// <summary>
        /// Numbers pass through unchanged and numeric strings are parsed. Any other value, null
        /// included, stays NaN; a non-numeric string also trips the assertion.
        /// </summary>
        public double[] GetValuesForColumn(int columnIndex)
        {
            int rowCount = GetRowCount();
            double[] result = new double[rowCount];

            for (int i = 0; i < rowCount; i++)
            {
                double d = double.NaN;
                Object value = GetDataAt(i, columnIndex);
                if (NativeDataLayerUtility.IsNumber(value))
                {
                    d = (double)value;
                }
                else if (value is String)
                {
                    if (NativeStringUtility.IsNumeric((string)value))
                    {
                        d = NativeStringUtility.ParseNumber((string)value);
                    }
                    else
                    {
                        NativeDataLayerUtility.Assert(false, "This shouldn't happen.");
                    }
                }
                result[i] = d;
            }

            return result;
        }

        public bool IsEmptyCell(int row, int col)
        {
            object val = this.GetDataAt(row, col);
            return val == null;
        }

        /// <summary>
        /// Every cell takes the type of source column row + 1, whatever col is.
        /// </summary>
        public DashboardDataType GetSourceColumnType(int row, int col)
        {
            if (row == 0 && col == 0)
            {
                return _sourceTable.GetDataColumn(1).type;
            }
            else if (row == 0)
            {
                return _sourceTable.GetDataColumn(row + 1).type;
            }
            else
            {
                return _sourceTable.GetDataColumn(row + 1).type;
            }
        }
    }

    internal abstract class TransposeFixedFormatterBase : FixedDateAggregationFormatter
    {
         /// <summary>
         /// Fixed patterns keep transposed headers the same in every culture; "HH" is a 24-hour
         /// clock, so morning and afternoon times differ.
         /// </summary>
         string defaultDateTimeFormatTranspose = "dd-MMM-yyyy HH:mm:ss";
         string defaultDateHeaderFormatTranspose = "dd-MMM-yyyy";
         string defaultTimeHeaderFormatTranspose = "HH:mm:ss";

        public abstract string FormatNumber(double value);

        /// <summary>
        /// Date gives the date pattern, Time the time pattern, and any other type the combined date
        /// and time pattern.
        /// </summary>
        protected override string GetDefaultDateFormatForType(DashboardDataType type)
        {
            string aggregate = this.defaultDateTimeFormatTranspose;
            if (type == DashboardDataType.Date)
            {
                aggregate = this.defaultDateHeaderFormatTranspose;
            }
            else if (type == DashboardDataType.Time)
            {
                aggregate = this.defaultTimeHeaderFormatTranspose;
            }
            return aggregate;
        }

        /// <summary>
        /// Every date is formatted as DateTime, with no formatting spec and the local time zone
        /// flag false, so the passed type, formatting and flag have no effect.
        /// </summary>
        public override string FormatDate(DateTime value, DashboardDataType type, DateFormattingSpec formatting, bool localTimeZone)
        {
            return base.FormatDate(value, DashboardDataType.DateTime, null, false);
        }
    }
}
