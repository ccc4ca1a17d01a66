/*
 * Exposes a worksheet, or a rectangular range of it, as rows and columns of values through
 * IRawData. Construction first computes the origin and size of the area, then builds column names
 * from the optional label row; every row index callers pass in skips that label row. Cell reads
 * lock the sheet and then the row, return null for error values, and use the cell's number format
 * to turn Excel dates and times into formatted strings. Header cells take a separate path that
 * keeps DateTime and TimeSpan objects and writes dates in a fixed pattern.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.ReportPlus.DataLayer.Providers.Excel;
using System.Globalization;


namespace Infragistics.ReportPlus.DataLayer.Providers.Excel
{
    internal class ExcelSourceData : IRawData
    {
        #region Fields

        private readonly Worksheet _sheet;
        private int _rowsCount;
        private int _columnsCount;
        private int _startRowIndex;
        private int _startColumnIndex;
        private readonly bool _firstRowContainsLabels;

        /// <summary>
        /// Map from name to zero-based column and its inverse, both filled only by ResolveHeaders;
        /// names are unique after its suffixing.
        /// </summary>
        private Dictionary<string, int> _columnIndices;
        private Dictionary<int, string> _columnNames;

        #endregion Fields

        #region Constructors

        /// <summary>
        /// Without a range, the whole used area of the sheet is read and no row is treated as
        /// labels.
        /// </summary>
        public ExcelSourceData(Worksheet sheet)
        {
            this._sheet = sheet;

            Initialize();
            ResolveHeaders();
        }

        public ExcelSourceData(Worksheet sheet, bool firstRowContainsLabels, ExcelRange range)
        {
            this._sheet = sheet;
            this._firstRowContainsLabels = firstRowContainsLabels;
            this.Range = range;

            Initialize();
            ResolveHeaders();
        }

        #endregion Constructors

        #region Properties

        public ExcelRange Range { get; }

        #endregion Properties

        #region Methods

        public int GetColumnCount()
        {
            return this._columnsCount;
        }

        /// <summary>
        /// One row is subtracted when the first row holds labels, so a 10-row range with labels
        /// reports 9 data rows.
        /// </summary>
        public int GetRowCount()
        {
            return this._firstRowContainsLabels
                ? (this._rowsCount - 1)
                : this._rowsCount;
        }

        /// <summary>
        /// Positions outside the resolved columns still get a generated "COL n" name, matching the
        /// fallback used for blank headers.
        /// </summary>
        public string GetColumnName(int col)
        {
            return this._columnNames.ContainsKey(col)
                    ? this._columnNames[col]
                    : string.Format("COL {0}", col);
        }

        /// <summary>
        /// Row and column indices passed in are relative to the data area. A missing row yields
        /// null through the ?. operator and counts as empty.
        /// </summary>
        public bool IsEmptyCell(int row, int col)
        {
            lock (this._sheet)
            {
                return IsEmptyCell(this._sheet.Rows[this.GetRealRow(row)]?.Cells[this.GetRealColumn(col)]);
            }
        }

        /// <summary>
        /// Returns a string for cells whose format is a recognised date or time, and the raw cell
        /// value otherwise; see GetCellValue.
        /// </summary>
        public object GetDataAt(int row, int col)
        {
            lock(this._sheet)
            {
                return GetCellValue(this._sheet.Rows[this.GetRealRow(row)], this.GetRealColumn(col));
            }
        }

        internal bool TryGetColumnIndex(string columnName, out int index)
        {
            return this._columnIndices.TryGetValue(columnName, out index);
        }

        #endregion Methods

        #region Private and Hidden Methods

        private int GetRealColumn(int col)
        {
            return col + this._startColumnIndex;
        }

        private int GetRealRow(int row)
        {
            // Example: with a range starting at sheet row 3 and labels on, data row 0 maps to
            // sheet row 4.
            return this._firstRowContainsLabels
                ? (row + this._startRowIndex + 1)
                : (row + this._startRowIndex);
        }


        /// <summary>
        /// Cells that belong to a merged region count as empty even when they hold a value. So do
        /// error values and values whose text is empty.
        /// </summary>
        public static bool IsEmptyCell(WorksheetCell cell)
        {
            return cell?.Value == null
                || cell.AssociatedMergedCellsRegion != null
                || string.IsNullOrEmpty(cell.Value.ToString())
                || cell.Value is ErrorValue;
        }

        /// <summary>
        /// Expects a format already converted by ConvertToPlatformFormat, where M is month and
        /// lowercase m is minutes; "dd-MMM-yyyy HH:mm" passes both this check and IsTimeFormat.
        /// </summary>
        public static bool IsDateFormat(string format)
        {
            return format.Contains("y") || format.Contains("d") || format.Contains("M");
        }

        public static bool IsTimeFormat(string format)
        {
            // After conversion, 24-hour formats use uppercase H, so they are recognised here only
            // through their minutes or seconds.
            return format.Contains("h") || format.Contains("m") || format.Contains("s");
        }

        private void Initialize()
        {
            // A range sets the origin and size directly. Without one, the origin is 0,0 and the
            // size reaches the highest used row and column index.
            this._startColumnIndex = this.Range?.LocationX ?? 0;
            this._startRowIndex = this.Range?.LocationY ?? 0;
            // Example: if the rightmost used cell on any row has ColumnIndex 4, the sheet reports
            // 5 columns. An empty sheet reports 0 rows and 0 columns.
            this._columnsCount = this.Range?.LengthX ?? (this._sheet.Rows.Any() ? this._sheet.Rows.Max(r => r.Cells.Any() ? r.Cells.Max(c => c.ColumnIndex + 1) : 0) : 0);
            this._rowsCount = this.Range?.LengthY ?? (this._sheet.Rows.Any() ? this._sheet.Rows.Max(r => r.Index + 1) : 0);
        }

        private void ResolveHeaders()
        {
            // Lock the sheet so that it can't be modified on another thread.
            lock (this._sheet)
            {
                this._columnIndices = new Dictionary<string, int>();
                this._columnNames = new Dictionary<int, string>();

                // With no label row, every column gets a generated name.
                WorksheetRow firstRow = this._firstRowContainsLabels
                    ? this._sheet.Rows[this._startRowIndex]
                    : null;

                for (int c = 0; c < this._columnsCount; c++)
                {
                    object cellValue = GetHeaderValue(firstRow, this.GetRealColumn(c));
                    string name = cellValue?.ToString();

                    if (string.IsNullOrWhiteSpace(name))
                    {
                        // The fallback uses the zero-based position, so a blank third column is
                        // named "COL 2".
                        name = string.Format("COL {0}", c);
                    }

                    // A duplicate name gets a numeric suffix, starting at 2, built from the
                    // original cell value, so two columns labelled Sales become Sales and Sales_2.
                    // The loop repeats until the name is unused.
                    int i = 2;
                    while (this._columnNames.Any(pair => pair.Value == name))
                    {
                        name = string.Format("{0}_{1}", cellValue, i++);
                    }

                    this._columnIndices[name] = c;
                    this._columnNames[c] = name;
                }
            }
        }

        /// <summary>
        /// Header cells go through GetCellObjectValue rather than GetCellValue, so dates come back
        /// as DateTime objects. They are written here in a fixed invariant pattern with a +0000
        /// suffix instead of the cell's display format.
        /// </summary>
        private static object GetHeaderValue(WorksheetRow row, int c)
        {
            if (row == null)
            {
                return null;
            }

            lock (row)
            {
                var value = GetCellObjectValue(row, c);

                if (value is DateTime)
                {
                    value = ((DateTime)value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + " +0000";
                }

                return value;
            }
        }

        /// <summary>
        /// Uses the same format checks as GetCellValue but returns DateTime or TimeSpan objects,
        /// falling back to the raw value when conversion fails. A format counted as a date is never
        /// tried as a time.
        /// </summary>
        private static object GetCellObjectValue(WorksheetRow row, int c)
        {
            if (row == null)
            {
                return null;
            }

            lock (row)
            {
                object value = row.GetCellValue(c);

                if (value is ErrorValue)
                {
                    return null;
                }

                var cell = row.Cells[c];
                string format = cell != null && cell.HasCellFormat ? cell.CellFormat.FormatString : null;

                // "General" and blank formats carry no date meaning, so such values pass through
                // unchanged.
                if (!string.IsNullOrWhiteSpace(format) && format != "General")
                {
                    var platformFormat = ExcelDateTimeHelper.ConvertToPlatformFormat(format);
                    var isDateFormat = IsDateFormat(platformFormat);
                    var isTimeFormat = IsTimeFormat(platformFormat);

                    if (isDateFormat)
                    {
                        var d = GetAsDateTime(cell, value);
                        return d.HasValue ? d.GetValueOrDefault() : value;
                    }
                    else if (isTimeFormat)
                    {
                        var t = GetAsTime(cell, value);
                        return t.HasValue ? t.GetValueOrDefault() : value;
                    }
                }

                return value;
            }
        }

        /// <summary>
        /// Date formats are tried first: a format with both date and time letters is printed with
        /// ToDateTimeString, and a date-only one with ToDateString. The converted format is passed
        /// on as the preferred pattern, which DateTimeFormatter uses only when it is on its
        /// whitelist.
        /// </summary>
        private static object GetCellValue(WorksheetRow row, int c)
        {
            if (row == null)
            {
                return null;
            }

            lock(row)
            {
                object value = row.GetCellValue(c);

                if (value is ErrorValue)
                {
                    return null;
                }

                var cell = row.Cells[c];
                string format = cell != null && cell.HasCellFormat ? cell.CellFormat.FormatString : null;

                if (!string.IsNullOrWhiteSpace(format) && format != "General")
                {
                    var platformFormat = ExcelDateTimeHelper.ConvertToPlatformFormat(format);
                    var isDateFormat = IsDateFormat(platformFormat);
                    var isTimeFormat = IsTimeFormat(platformFormat);

                    if (isDateFormat)
                    {
                        var d = GetAsDateTime(cell, value);

                        if (d.HasValue)
                        {
                            var date = d.Value;
                            return isTimeFormat
                                ? DateTimeFormatter.ToDateTimeString(date, platformFormat)
                                : DateTimeFormatter.ToDateString(date, platformFormat);
                        }
                    }

                    // Not an else: when a date format fails to convert the value, the time reading
                    // is still attempted before the raw value is returned.
                    if (isTimeFormat)
                    {
                        var t = GetAsTime(cell, value);

                        if (t.HasValue)
                        {
                            return DateTimeFormatter.ToTimeString(t.Value, platformFormat);
                        }
                    }
                }

                return value;
            }
        }

        private static DateTime? GetAsDateTime(WorksheetCell cell, object value)
        {
            if (value == null)
            {
                return null;
            }

            if (value is DateTime || value is DateTimeOffset)
            {
                // A DateTimeOffset keeps its clock reading and drops the offset.
                return value is DateTimeOffset ? ((DateTimeOffset)value).DateTime : (DateTime)value;
            }

            // Numbers are Excel serial dates and are converted by the library using the owning
            // workbook. A cell without a reachable workbook falls through to text parsing of the
            // number's ToString output.
            if (value is double && cell.Worksheet?.Workbook != null)
            {
                return Infragistics.Reveal.Documents.Excel.CalcEngine.ExcelCalcValue.ExcelDateToDateTime(
                    cell.Worksheet.Workbook, (double)value);
            }

            string format = cell.HasCellFormat ? cell.CellFormat.FormatString : null;

            if (string.IsNullOrWhiteSpace(format))
            {
                return null;
            }

            DateTime d;
            // Text values are parsed with the cell's own Excel format, converted to .NET.
            return ExcelDateTimeHelper.TryParseDate(value.ToString(), format, out d) ? (DateTime?)d : null;
        }

        private static TimeSpan? GetAsTime(WorksheetCell cell, object value)
        {
            if (value == null)
            {
                return null;
            }

            if (value is TimeSpan)
            {
                return (TimeSpan)value;
            }

            if (value is double)
            {
                // A double is read as an Excel serial value and converted to a time of day by the
                // library call.
                return Infragistics.Reveal.Documents.Excel.CalcEngine.ExcelCalcValue.ExcelDateToTimeOfDay((double)value, false);
            }

            string format = cell.HasCellFormat ? cell.CellFormat.FormatString : null;

            if (string.IsNullOrWhiteSpace(format))
            {
                return null;
            }

            TimeSpan t;
            return ExcelDateTimeHelper.TryParseTime(value.ToString(), format, out t) ? (TimeSpan?)t : null;
        }

        #endregion Private and Hidden Methods
    }
}
