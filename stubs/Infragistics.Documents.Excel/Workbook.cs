// Stand-in for Infragistics.Documents.Excel.Workbook and its worksheet collection: an xlsx workbook kept by ClosedXML.
using System.IO;
using ClosedXML.Excel;

// The spreadsheet control stand-in shows and edits the ClosedXML sheets behind these classes.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Infragistics.Win.UltraWinSpreadsheet")]

namespace Infragistics.Documents.Excel
{
    public enum WorkbookFormat
    {
        Excel2007
    }

    public class Workbook
    {
        internal readonly XLWorkbook Book;

        public Workbook() : this(new XLWorkbook()) { }

        private Workbook(XLWorkbook book)
        {
            Book = book;
            Worksheets = new WorksheetCollection(this);
        }

        public WorksheetCollection Worksheets { get; }

        public static Workbook Load(string fileName, object loadOptions = null)
        {
            using (var stream = new FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                return Load(stream, loadOptions);
        }

        public static Workbook Load(Stream stream, object loadOptions = null)
        {
            // ClosedXML reads the loaded stream again when the workbook is saved, so the stream is kept as a copy in
            // memory: the caller may close its own stream once the workbook is loaded.
            var copy = new MemoryStream();
            stream.CopyTo(copy);
            copy.Position = 0;
            return new Workbook(new XLWorkbook(copy));
        }

        // Always written as xlsx, whatever the file's extension.
        public void Save(string fileName)
        {
            // Read access too: ClosedXML reopens the written copy of a loaded workbook to update it.
            using (var stream = new FileStream(fileName, FileMode.Create, FileAccess.ReadWrite))
                Save(stream);
        }

        public void Save(Stream stream)
        {
            Book.SaveAs(stream);
        }
    }

    public class WorksheetCollection
    {
        private readonly Workbook _workbook;

        internal WorksheetCollection(Workbook workbook)
        {
            _workbook = workbook;
        }

        public Worksheet this[int index] => Worksheet.For(_workbook.Book.Worksheet(index + 1));

        public Worksheet Add(string name)
        {
            return Worksheet.For(_workbook.Book.Worksheets.Add(name));
        }
    }
}
