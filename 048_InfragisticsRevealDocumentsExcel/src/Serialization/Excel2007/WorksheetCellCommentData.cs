/*
 * Keeps, unchanged, a cell comment together with its author id and the row and column of its cell.
 * All values are set once in the constructor and exposed as read-only properties.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SpreadSheetML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal class WorksheetCellCommentData
    {
        #region Member Variables

        /// <summary>
        /// Author id as passed in by the caller; this class does not check it against any author
        /// list.
        /// </summary>
        private uint authorId;
        /// <summary>
        /// Column is stored as a short and the row as an int, so column indexes must fit in a
        /// short.
        /// </summary>
        private short columnIndex;
        private WorksheetCellComment comment;
        private int rowIndex;

        #endregion //Member Variables

        #region Constructor

        public WorksheetCellCommentData( WorksheetCellComment comment, uint authorId, int rowIndex, short columnIndex )
        {
            this.authorId = authorId;
            this.columnIndex = columnIndex;
            this.comment = comment;
            this.rowIndex = rowIndex;
        }
        #endregion //Constructor

        #region Properties
        #region AuthorId

        public uint AuthorId
        {
            get { return this.authorId; }
        }
        #endregion //AuthorId
        
        #region ColumnIndex

        public short ColumnIndex
        {
            get { return this.columnIndex; }
        }
        #endregion //ColumnIndex

        #region Comment

        public WorksheetCellComment Comment
        {
            get { return this.comment; }
        }
        #endregion //Comment

        #region RowIndex

        public int RowIndex
        {
            get { return this.rowIndex; }
        }
        #endregion //RowIndex

        #endregion //Properties
    }
}
