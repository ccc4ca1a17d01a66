/*
 * Holds the inputs needed to rebuild a cell's in-place edit value as an ISpreadsheetEditorValue.
 * The constructor stores the editor, its owner and context, the cell format, the base font and the
 * zoom level, and the members read them back on demand. CreateDocument builds a formatted text
 * document from the stored editor inputs. UnformattedText reads the editor's text, and
 * EditCellFormat returns the stored format unchanged.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Documents.Excel;
using Infragistics.Win.FormattedLinkLabel;
using System;
using System.Drawing;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    internal class SpreadsheetEditorValue : ISpreadsheetEditorValue
    {
        private FormattedLinkEditor formattedLinkEditor;
        private EmbeddableEditorOwnerBase owner;
        private object ownerContext;
        private WorksheetCellFormatData format;
        private Font baseFont;
        private double zoomLevel;

        internal SpreadsheetEditorValue(
            FormattedLinkEditor formattedLinkEditor,
            EmbeddableEditorOwnerBase owner,
            object ownerContext,
            WorksheetCellFormatData format,
            Font baseFont,
            double zoomLevel
            )
        {
            this.formattedLinkEditor = formattedLinkEditor;
            this.owner = owner;
            this.ownerContext = ownerContext;
            this.format = format;
            this.baseFont = baseFont;
            this.zoomLevel = zoomLevel;
        }

        #region ISpreadsheetEditorValue Members

        public IGFormattedTextDocument CreateDocument()
        {
            return SpreadsheetUtilities.CreateFormattedTextDocument(this.formattedLinkEditor, this.owner, this.ownerContext, this.baseFont, this.zoomLevel);
        }

        public string UnformattedText
        {
            get
            {
                string text = this.formattedLinkEditor.GetText(true);
                // Only one trailing CRLF pair is trimmed, so "abc\r\n" yields "abc" and
                // "abc\r\n\r\n" yields "abc\r\n"; text without the pair passes through as is.
                if(text.EndsWith("\r\n"))
                    text = text.Substring(0, text.Length - 2);
                return text;
            }
        }

        public WorksheetCellFormatData EditCellFormat
        {
            get { return this.format; }
        }

        #endregion
    }
}
