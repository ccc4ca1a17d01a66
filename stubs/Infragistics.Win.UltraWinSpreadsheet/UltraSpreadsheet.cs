// Stand-in for Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet: a grid that shows the cells of its workbook's
// active sheet (lettered columns, numbered rows) and writes the cells the user edits back into the workbook.
using System;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using ClosedXML.Excel;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    public class UltraSpreadsheet : DataGridView
    {
        private Workbook workbook;
        private IXLWorksheet sheet;

        public UltraSpreadsheet()
        {
            VirtualMode = true;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            SelectionMode = DataGridViewSelectionMode.CellSelect;
            Workbook = new Workbook();
            Workbook.Worksheets.Add("Sheet1");
        }

        public TextRenderingMode TextRenderingMode { get; set; }

        public Workbook Workbook
        {
            get => workbook;
            set
            {
                workbook = value;
                var book = value?.Book;
                sheet = book == null || book.Worksheets.Count == 0 ? null : book.Worksheets.FirstOrDefault(s => s.TabActive) ?? book.Worksheet(1);
                Rows.Clear();
                Columns.Clear();
                if (sheet == null) return;
                // This stub sizes the grid to the last used column and row, with a floor of 26
                // columns and 100 rows, and adds none past that; the real control offers the
                // worksheet's full extent.
                int lastColumn = Math.Max(sheet.LastColumnUsed()?.ColumnNumber() ?? 0, 26);
                for (int c = 1; c <= lastColumn; c++)
                    Columns.Add(new DataGridViewTextBoxColumn { HeaderText = XLHelper.GetColumnLetterFromNumber(c), SortMode = DataGridViewColumnSortMode.NotSortable });
                RowCount = Math.Max(sheet.LastRowUsed()?.RowNumber() ?? 0, 100);
            }
        }

        protected override void OnCellValueNeeded(DataGridViewCellValueEventArgs e)
        {
            e.Value = sheet?.Cell(e.RowIndex + 1, e.ColumnIndex + 1).GetFormattedString();
            base.OnCellValueNeeded(e);
        }

        // What the user types is stored as a number where it reads as one, else as text; an empty cell is cleared.
        protected override void OnCellValuePushed(DataGridViewCellValueEventArgs e)
        {
            var cell = sheet.Cell(e.RowIndex + 1, e.ColumnIndex + 1);
            string text = Convert.ToString(e.Value);
            // Typed text that starts with = is stored as plain text here, whereas the real control
            // enters it as a formula.
            if (string.IsNullOrEmpty(text)) cell.Value = Blank.Value;
            else if (double.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out double number)) cell.Value = number;
            else cell.Value = text;
            base.OnCellValuePushed(e);
        }

        protected override void OnRowPostPaint(DataGridViewRowPostPaintEventArgs e)
        {
            base.OnRowPostPaint(e);
            var header = new Rectangle(e.RowBounds.Left, e.RowBounds.Top, RowHeadersWidth, e.RowBounds.Height);
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), Font, header, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter);
        }
    }
}
