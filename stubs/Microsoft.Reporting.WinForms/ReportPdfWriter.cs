// Stand-in for the PDF renderer of Microsoft.Reporting.WinForms: writes the report's name,
// parameters and data source rows to a PDF through PDFsharp, with fonts from FontResolver.
using System;
using System.IO;
using System.Linq;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace Microsoft.Reporting.WinForms
{
    internal static class ReportPdfWriter
    {
        public static byte[] Write(ReportContent content)
        {
            FontResolver.Install();
            var document = new PdfDocument();
            document.Info.Title = content.Title ?? "";
            var unicode = new XPdfFontOptions(PdfFontEncoding.Unicode);
            var titleFont = new XFont("DejaVu Sans", 14, XFontStyleEx.Bold, unicode);
            var font = new XFont("DejaVu Sans", 8, XFontStyleEx.Regular, unicode);
            const double margin = 36, lineHeight = 11;
            bool landscape = content.Tables.Any(t => t.Columns.Length > 6);

            XGraphics gfx = null;
            double y = 0, width = 0, bottom = 0;
            void NewPage()
            {
                gfx?.Dispose();
                var page = document.AddPage();
                if (landscape) page.Orientation = PdfSharp.PageOrientation.Landscape;
                gfx = XGraphics.FromPdfPage(page);
                width = page.Width.Point - 2 * margin;
                bottom = page.Height.Point - margin;
                y = margin;
            }

            NewPage();
            gfx.DrawString(content.Title ?? "", titleFont, XBrushes.Black, new XRect(margin, y, width, 20), XStringFormats.TopLeft);
            y += 24;
            foreach (var line in content.Lines())
            {
                if (y + lineHeight > bottom) NewPage();
                if (line.Length > 0)
                {
                    double cell = width / line.Length;
                    for (int i = 0; i < line.Length; i++)
                        gfx.DrawString(Fit(gfx, line[i], font, cell - 4), font, XBrushes.Black,
                            new XRect(margin + i * cell, y, cell, lineHeight), XStringFormats.TopLeft);
                }
                y += lineHeight;
            }
            gfx.Dispose();

            using (var stream = new MemoryStream())
            {
                document.Save(stream, false);
                return stream.ToArray();
            }
        }

        private static string Fit(XGraphics gfx, string text, XFont font, double width)
        {
            text = (text ?? "").Replace('\r', ' ').Replace('\n', ' ');
            if (gfx.MeasureString(text, font).Width <= width) return text;
            while (text.Length > 0 && gfx.MeasureString(text + "…", font).Width > width)
                text = text.Substring(0, text.Length - 1);
            return text + "…";
        }
    }
}
