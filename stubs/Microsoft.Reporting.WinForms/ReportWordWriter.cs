// Stand-in for the Word renderer of Microsoft.Reporting.WinForms: writes the report's name, parameters
// and one table per data source to a .docx document through DocumentFormat.OpenXml.
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Wordprocessing;

namespace Microsoft.Reporting.WinForms
{
    internal static class ReportWordWriter
    {
        public static byte[] Write(ReportContent content)
        {
            var body = new Body(Paragraph(content.Title, true));
            foreach (var p in content.Parameters) body.Append(Paragraph(p.Key + ": " + p.Value, false));
            foreach (var t in content.Tables)
            {
                body.Append(Paragraph(t.Name + " (" + t.Rows.Count + " rows)", true));
                if (t.Columns.Length == 0) continue;
                var table = new Table(new TableGrid(t.Columns.Select(c => new GridColumn())));
                table.Append(new TableRow(t.Columns.Select(c => new TableCell(Paragraph(c, true)))));
                foreach (var r in t.Rows) table.Append(new TableRow(r.Select(c => new TableCell(Paragraph(c, false)))));
                body.Append(table, new Paragraph());
            }
            using (var stream = new MemoryStream())
            {
                using (var document = WordprocessingDocument.Create(stream, WordprocessingDocumentType.Document))
                    document.AddMainDocumentPart().Document = new Document(body);
                return stream.ToArray();
            }
        }

        private static Paragraph Paragraph(string text, bool bold)
        {
            var run = new Run(new Text(text ?? "") { Space = SpaceProcessingModeValues.Preserve });
            if (bold) run.PrependChild(new RunProperties(new Bold()));
            return new Paragraph(run);
        }
    }
}
