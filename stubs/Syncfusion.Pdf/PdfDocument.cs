// Stand-in for Syncfusion.Pdf.PdfDocument and PdfDocumentBase: merges PDF files page by page and
// saves the result, through PDFsharp.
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

        public void Save(string fileName) => Document.Save(fileName);

        public void Close(bool completely) => Document.Close();
    }

    public class PdfDocument : PdfDocumentBase { }
}
