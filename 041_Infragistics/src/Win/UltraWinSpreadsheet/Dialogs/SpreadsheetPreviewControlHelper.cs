/*
 * Turns an UltraSpreadsheet into a read-only preview of one cell by hiding the formula bar, tabs,
 * scroll bars, headers, gridlines and selection colors, and by disabling the control. Only cell A1
 * of the first worksheet is used, so the three setters write the value, format string or fill of
 * the same cell whose alignment and size Initialize sets up.
 */
using Infragistics.Documents.Excel;
using Infragistics.Win.UltraWinSpreadsheet;
using System.Drawing;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    static class SpreadsheetPreviewControlHelper
    {
        #region internal static methods

        internal static void Initialize(UltraSpreadsheet spreadsheetControl, HorizontalCellAlignment horizontalCellAlignment = HorizontalCellAlignment.Left, VerticalCellAlignment verticalCellAlignment = VerticalCellAlignment.Center, bool processSizeChanged = true)
        {
            spreadsheetControl.FormulaBar.Visible = false;
            spreadsheetControl.BorderStyle = UIElementBorderStyle.None;
            // Disabling the control stops the user from typing into or selecting the preview cell.
            spreadsheetControl.Enabled = false;

            var workbook = spreadsheetControl.Workbook;

            workbook.WindowOptions.TabBarVisible = false;
            workbook.WindowOptions.ScrollBars = ScrollBars.None;

            var worksheet = workbook.Worksheets[0];
            worksheet.Rows[0].Cells[0].CellFormat.VerticalAlignment = verticalCellAlignment;
            worksheet.Rows[0].Cells[0].CellFormat.Alignment = horizontalCellAlignment;
            worksheet.DisplayOptions.ShowRowAndColumnHeaders = false;
            worksheet.DisplayOptions.ShowGridlines = false;

            // Every selection color is set to transparent so that no selection cursor is drawn
            // around the active cell.
            spreadsheetControl.SpreadsheetLook.CellSelectionHandleBorderColor = Color.Transparent;
            spreadsheetControl.SpreadsheetLook.CellSelectionInnerBorderColor = Color.Transparent;
            spreadsheetControl.SpreadsheetLook.CellSelectionOuterBorderColor = Color.Transparent;
            spreadsheetControl.SpreadsheetLook.CellSelectionHandleFillColor = Color.Transparent;
            spreadsheetControl.SpreadsheetLook.CellSelectionFillColor = Color.Transparent;
            spreadsheetControl.SpreadsheetLook.CellSelectionDragBorderColor = Color.Transparent;

            if (processSizeChanged)
            {
                // On each resize, row 1 is set to the control's height (converted from pixels to
                // twips) and column A to 95% of its width, so the single cell fills the view; for
                // example, a 200-pixel-wide control gives a 190-pixel column. Each call with
                // processSizeChanged true adds another handler.
                spreadsheetControl.SizeChanged += (s, a) =>
                {
                    worksheet.Rows[0].Height = (int)Workbook.ConvertPixelsToTwips(workbook, spreadsheetControl.Height, true);
                    worksheet.Columns[0].SetWidth(spreadsheetControl.Width * 0.95, WorksheetColumnWidthUnit.Pixel);
                };
            }
        }

        internal static void SetCellValue(UltraSpreadsheet spreadsheetControl, object value)
        {
            spreadsheetControl.Workbook.Worksheets[0].Rows[0].Cells[0].Value = value;
        }

        internal static void SetCellFormatMask(UltraSpreadsheet spreadsheetControl, string formatMask)
        {
            spreadsheetControl.Workbook.Worksheets[0].Rows[0].Cells[0].CellFormat.FormatString = formatMask;
        }

        internal static void SetFill(UltraSpreadsheet spreadsheetControl, CellFill fill)
        {
            spreadsheetControl.Workbook.Worksheets[0].Rows[0].Cells[0].CellFormat.Fill = fill;
        }

        #endregion // internal static methods
    }
}
