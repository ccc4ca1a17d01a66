// Stand-in for the Excel renderer of Microsoft.Reporting.WinForms: writes the report's name, parameters
// and data source rows to one sheet of an .xlsx workbook through ClosedXML.
using System.IO;
using ClosedXML.Excel;

namespace Microsoft.Reporting.WinForms
{
    internal static class ReportExcelWriter
    {
        public static byte[] Write(ReportContent content)
        {
            using (var workbook = new XLWorkbook())
            using (var stream = new MemoryStream())
            {
                var sheet = workbook.Worksheets.Add("Report");
                sheet.Cell(1, 1).Value = content.Title ?? "";
                sheet.Cell(1, 1).Style.Font.Bold = true;
                int row = 2;
                foreach (var line in content.Lines())
                {
                    for (int i = 0; i < line.Length; i++) sheet.Cell(row, i + 1).Value = line[i];
                    row++;
                }
                workbook.SaveAs(stream);
                return stream.ToArray();
            }
        }
    }
}
