// Stand-in for Syncfusion.Pdf.PdfDocument and PdfDocumentBase: merges PDF files page by page and
// saves the result, through PDFsharp.
using System.IO;
using PdfSharp.Pdf.IO;

namespace Syncfusion.Pdf
{
    public abstract class PdfDocumentBase
    {
        internal PdfSharp.Pdf.PdfDocument Document = new PdfSharp.Pdf.PdfDocument();

        public static PdfDocument Merge(string[] sourcePaths)
        {
            var merged = new PdfDocument();
            foreach (var path in sourcePaths)
                using (var source = PdfReader.Open(path, PdfDocumentOpenMode.Import))
                    foreach (var page in source.Pages)
                        merged.Document.AddPage(page);
            return merged;
        }

        // The callers save into folders they have not created (003's merged attachments).
        public void Save(string fileName)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(fileName)));
            Document.Save(fileName);
        }

        public void Close(bool completely) => Document.Close();
    }

    public class PdfDocument : PdfDocumentBase { }
}
