/*
 * Reads and writes the worksheet comments part. Loading is driven by callbacks that share the
 * context stack. LoadCore pushes a result list, the comments element pushes an authors list and
 * each author element appends a name. Each comment element then resolves its author by index and
 * pushes the new comment and its formatted text. Saving walks the worksheet's cached comment
 * shapes and builds a sorted, distinct author list. It then writes the authors, followed by the
 * comments with A1 cell references and indexes into that list.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal sealed class ObjectModelCommentsPartManager : CommentsPartManager
    {
        public static readonly ObjectModelCommentsPartManager Instance = new ObjectModelCommentsPartManager();

        private ObjectModelCommentsPartManager()
        {
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/author", LoadAuthorElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/authors", LoadAuthorsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/comment", LoadCommentElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/commentList", LoadCommentListElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/comments", LoadCommentsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/text", LoadTextElement, true);

            // Text under a comment is read by these shared formatted-string callbacks;
            // LoadCommentElement pushes the comment's formatted string element for them.
            ObjectModelCommonPartHelpers.RegisterFormattedStringElementCallbacks(this);
        }

        protected override WorkItem<object> LoadCore()
        {
            // The list is pushed before parsing so LoadCommentElement can find it on the context
            // stack, and this same instance becomes the load result once the base parse completes.
            List<WorksheetCellCommentData> commentsList = new List<WorksheetCellCommentData>();
            this.ContextStack.Push(commentsList);

            return base.LoadCore().Then<object>(() =>
            {
                return commentsList;
            });
        }

        protected override WorkItem SaveCore(object context)
        {
            Worksheet worksheet = context as Worksheet;
            if (worksheet == null)
                return null;

            WorkbookSaveManagerExcel2007 saveManager = this.ExcelDocumentManager.SaveManager;
            // The serialization cache supplies the comment shapes, and comments are written in the
            // order it gives.
            WorksheetSerializationCache cache = saveManager.GetSerializationCache(worksheet);

            List<WorksheetCellCommentData> comments = new List<WorksheetCellCommentData>();
            List<string> authors = new List<string>();
            // Authors are kept sorted and distinct through BinarySearch. When the search misses,
            // the complement of the result is the insertion point, for example ~(-3) = 2. Because
            // later insertions can shift positions, each comment's author index is looked up again
            // in the final sorted list when the comment is written out.
            foreach (WorksheetCellComment comment in cache.CommentShapes)
            {
                int authorIndex = authors.BinarySearch(comment.Author);
                if (authorIndex < 0)
                {
                    authorIndex = ~authorIndex;
                    authors.Insert(authorIndex, comment.Author);
                }

                // A comment whose cell has no worksheet ends the save before any XML is written,
                // leaving the part empty.
                if (comment.Cell.Worksheet == null)
                    return null;

                // The row and column come from the cell at save time; the column is narrowed to
                // short for the data record.
                WorksheetCellCommentData data = new WorksheetCellCommentData(comment, (uint)authorIndex, comment.Cell.RowIndex, (short)comment.Cell.ColumnIndex);
                comments.Add(data);
            }

            //<comments>
            NamespaceDefinitions.SpreadsheetMLMain.WriteCommentsElement(this);

            //<authors>
            NamespaceDefinitions.SpreadsheetMLMain.WriteAuthorsElement(this);
            // Each author element is opened with its name and closed right away, in sorted order.
            foreach (string author in authors)
            {
                //<author>
                NamespaceDefinitions.SpreadsheetMLMain.WriteAuthorElement(this, author);

                this.XmlWriteManager.WriteEndElement();
            }
            //</authors>
            this.XmlWriteManager.WriteEndElement();

            //<commentList>
            NamespaceDefinitions.SpreadsheetMLMain.WriteCommentListElement(this);
            foreach (WorksheetCellCommentData data in comments)
            {
                WorksheetCell cell = data.Comment.Cell;

                //<comment>
                NamespaceDefinitions.SpreadsheetMLMain.WriteCommentElement(this,
                    CellAddress.GetCellReferenceString(cell.RowIndex, cell.ColumnIndex, saveManager.Workbook.CurrentFormat, true, true, -1, -1, false, CellReferenceMode.A1),
                    (uint)authors.BinarySearch(data.Comment.Author));

                //<text>
                ObjectModelCommonPartHelpers.SaveFormattedStringElement(this, saveManager, data.Comment.Text.Element, NamespaceDefinitions.SpreadsheetMLMain.WriteTextElement);

                // Closes the comment element once its text element has been written inside it.
                this.XmlWriteManager.WriteEndElement();
                //</comment>
            }
            //</commentList>
            this.XmlWriteManager.WriteEndElement();

            //</comments>
            this.XmlWriteManager.WriteEndElement();
            
            return null;
        }

        #region Load Callbacks

        private static void LoadAuthorElement(XmlPartManagerBase partManager)
        {
            // If no authors list is on the context stack, the element is ignored.
            List<string> authorsList = partManager.ContextStack.Get<List<string>>();
            if(authorsList == null)
                return;

            string author;
            NamespaceDefinitions.SpreadsheetMLMain.ReadAuthorElement(partManager, out author);
            // Names are appended in document order, so a name's position in the list is the
            // authorId that later comments use.
            authorsList.Add(author);
        }

    	private static void LoadAuthorsElement(XmlPartManagerBase partManager)
    	{
    	}

    	private static void LoadCommentElement(XmlPartManagerBase partManager)
        {
            List<string> authorsList = partManager.ContextStack.Get<List<string>>();
            List<WorksheetCellCommentData> commentsList = partManager.ContextStack.Get<List<WorksheetCellCommentData>>();

            // Both lists must be on the context stack; otherwise the comment is skipped and
            // nothing is pushed for its text.
            if (authorsList == null || commentsList == null)
                return;

            string cellReference;
            uint authorId;
            ST_Guid? guid;
            uint? shapeId;
            NamespaceDefinitions.SpreadsheetMLMain.ReadCommentElement(partManager, out cellReference, out authorId, out guid, out shapeId);

            short columnIndex;
            int rowIndex;
            // The reference is parsed as an A1 address in Excel 2007 format under the invariant
            // culture.
            Utilities.ParseA1CellAddress(cellReference, WorkbookFormat.Excel2007, System.Globalization.CultureInfo.InvariantCulture, out columnIndex, out rowIndex);

            // authorId indexes the list built from earlier author elements, so it must be below
            // the number of names read; a larger value throws ArgumentOutOfRangeException.
            string authorName = authorsList[(int)authorId];
            WorksheetCellComment comment = new WorksheetCellComment();
            // The text is switched to its formatted string element form before that element is
            // pushed for the text callbacks.
            comment.Text.ConvertToFormattedStringElement();
            comment.Author = authorName;

            WorksheetCellCommentData data = new WorksheetCellCommentData(comment, authorId, rowIndex, columnIndex);
            commentsList.Add(data);

            // The comment is pushed first and then its text element, so the text element sits on
            // top for the nested text elements.
            partManager.ContextStack.Push(comment);
            partManager.ContextStack.Push(comment.Text.Element);
        }

    	private static void LoadCommentListElement(XmlPartManagerBase partManager)
    	{
    	}

    	private static void LoadCommentsElement(XmlPartManagerBase partManager)
        {
            // Push a new authors list to hold onto until the comments are loaded.
            partManager.ContextStack.Push(new List<string>());
        }

        private static void LoadTextElement(XmlPartManagerBase partManager)
        {
        }

        #endregion Load Callbacks

        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        }

        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
        {
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }
    }
}
