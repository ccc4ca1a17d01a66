// Stands in for Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter: writes the grid's visible columns (with their captions) and rows to a workbook of the Infragistics.Documents.Excel stand-in, saved as .xlsx.
using System;
using System.ComponentModel;
using System.Linq;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
    public class UltraGridExcelExporter : Component
    {
        public UltraGridExcelExporter() { }
        public UltraGridExcelExporter(IContainer container) { container?.Add(this); }

        public event EventHandler<ExportStartedEventArgs> ExportStarted;
        public event EventHandler<InitializeColumnEventArgs> InitializeColumn;
        public event EventHandler<CellExportedEventArgs> CellExported;
        public event EventHandler<ExportEndingEventArgs> ExportEnding;

        /// <summary>Writes the grid to a new workbook and saves it as the file.</summary>
        public Workbook Export(UltraGrid grid, string fileName)
        {
            var workbook = new Workbook();
            Export(grid, workbook, workbook.Worksheets.Add("Sheet1"), 0, 0);
            workbook.Save(fileName);
            return workbook;
        }

        private Workbook Export(UltraGrid grid, Workbook workbook, Worksheet worksheet, int startRow, int startColumn)
        {
            grid.UpdateData();
            grid.ReadColumnOrder();
            var started = new ExportStartedEventArgs(grid.DisplayLayout, workbook, worksheet, startRow, startColumn);
            ExportStarted?.Invoke(this, started);
            if (started.Cancel) return workbook;
            int row = started.CurrentRowIndex, col0 = started.CurrentColumnIndex;

            var band = grid.DisplayLayout.Bands.Count > 0 ? grid.DisplayLayout.Bands[0] : null;
            var columns = band == null ? new System.Collections.Generic.List<UltraGridColumn>() : band.OrderedColumns().Where(c => !c.Hidden && (c.IsBound || c.IsUnbound)).ToList();
            var formats = new string[columns.Count];
            for (int i = 0; i < columns.Count; i++)
            {
                var ic = new InitializeColumnEventArgs(columns[i]);
                InitializeColumn?.Invoke(this, ic);
                formats[i] = ic.ExcelFormatStr;
                var header = worksheet.Rows[row].Cells[col0 + i];
                header.Value = columns[i].Header.Caption;
                header.CellFormat.Font.Bold = ExcelDefaultableBoolean.True;
            }
            row++;
            foreach (var r in grid.Rows.GetFilteredInNonGroupByRows())
            {
                for (int i = 0; i < columns.Count; i++)
                {
                    var cell = worksheet.Rows[row].Cells[col0 + i];
                    object v = r.GetValue(columns[i]);
                    cell.Value = columns[i].ValueList is ValueList vl ? vl.GetText(v) : v;
                    if (!string.IsNullOrEmpty(formats[i]) && !(v is string)) cell.CellFormat.FormatString = formats[i];
                    CellExported?.Invoke(this, new CellExportedEventArgs(worksheet, row, col0 + i, r, columns[i]));
                }
                row++;
            }
            ExportEnding?.Invoke(this, new ExportEndingEventArgs(workbook, worksheet, row, col0));
            return workbook;
        }
    }

    public class ExportStartedEventArgs : CancelEventArgs
    {
        internal ExportStartedEventArgs(UltraGridLayout layout, Workbook workbook, Worksheet worksheet, int row, int column)
        {
            Layout = layout; Workbook = workbook; CurrentWorksheet = worksheet; CurrentRowIndex = row; CurrentColumnIndex = column;
        }
        public UltraGridLayout Layout { get; }
        public Workbook Workbook { get; }
        public Worksheet CurrentWorksheet { get; }
        public int CurrentRowIndex { get; set; }
        public int CurrentColumnIndex { get; set; }
    }

    public class InitializeColumnEventArgs : EventArgs
    {
        internal InitializeColumnEventArgs(UltraGridColumn column) { Column = column; FrameworkFormatStr = column.Format; }
        public UltraGridColumn Column { get; }
        public string FrameworkFormatStr { get; }
        public string ExcelFormatStr { get; set; }
    }

    public class CellExportedEventArgs : EventArgs
    {
        internal CellExportedEventArgs(Worksheet worksheet, int row, int column, UltraGridRow gridRow, UltraGridColumn gridColumn)
        {
            CurrentWorksheet = worksheet; CurrentRowIndex = row; CurrentColumnIndex = column; GridRow = gridRow; GridColumn = gridColumn;
        }
        public Worksheet CurrentWorksheet { get; }
        public int CurrentRowIndex { get; }
        public int CurrentColumnIndex { get; }
        public UltraGridRow GridRow { get; }
        public UltraGridColumn GridColumn { get; }
    }

    public class ExportEndingEventArgs : CancelEventArgs
    {
        internal ExportEndingEventArgs(Workbook workbook, Worksheet worksheet, int row, int column) { Workbook = workbook; CurrentWorksheet = worksheet; CurrentRowIndex = row; CurrentColumnIndex = column; }
        public Workbook Workbook { get; }
        public Worksheet CurrentWorksheet { get; }
        public int CurrentRowIndex { get; }
        public int CurrentColumnIndex { get; }
    }
}
