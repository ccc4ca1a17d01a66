using System;
using System.ComponentModel;

namespace Infragistics.Olap.Core
{
    /// <summary>
    /// Represents a header cell for either rows or columns.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class TableViewHeaderCell
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TableViewHeaderCell"/> class.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public TableViewHeaderCell()
        {
            // Spans start at 1 so that a cell covers its own row and column until a layout sets a
            // wider span.
            ColumnSpan = 1;
            // A span of zero would make the cell cover no row; callers widening a header overwrite
            // this value.
            RowSpan = 1;
        }

        /// <summary>
        /// Gets the id of the header cell. The id uses the hierarchy name, the separator '^' and the position.
        /// </summary>
        public string Id { get; set; }

        /// <summary>
        /// Gets the caption of the header cell.
        /// </summary>
        public string Caption { get; set; }

        /// <summary>
        /// Gets or sets whether the header cell is expanded.
        /// </summary>
        public bool IsExpanded { get; set; }

        /// <summary>
        /// Gets or sets whether the childs are not expanded and the header cell has children.
        /// </summary>
        public bool IsExpandable { get; set; }

        /// <summary>
        /// Gets or sets the index of the starting row for this header cell.
        /// </summary>
        public int RowIndex { get; set; }

        /// <summary>
        /// Gets or sets the index of the row span for this header cell.
        /// </summary>
        public int RowSpan { get; set; }

        /// <summary>
        /// Gets or sets the index of the starting column for this header cell.
        /// </summary>
        public int ColumnIndex { get; set; }

        /// <summary>
        /// Gets or sets the index of the column span for this header cell.
        /// </summary>
        public int ColumnSpan { get; set; }

        /// <summary>
        /// Gets the name of the axis. Available axes are Columns, Rows and Pages.
        /// </summary>
        public string AxisName { get; set; }

        /// <summary>
        /// Represents the tuple ordinal.
        /// </summary>
        public int TupleIndex { get; set; }

        /// <summary>
        /// Represents the member ordinal.
        /// </summary>
        public int MemberIndex { get; set; }

        /// <summary>
        /// Gets the number of the level.
        /// </summary>
        public int LevelNumber { get; set; }

        /// <summary>
        /// Gets the number of the hierarchy.
        /// </summary>
        public int HierarchyNumber { get; set; }

        /// <summary>
        /// Represents the header span.
        /// </summary>
        public int HeaderSpan { get; set; }

        /// <summary>
        /// Represents the header origin for a column header.
        /// </summary>
        public int RowOrigin { get; set; }

        /// <summary>
        /// The overriden <see cref="Object.ToString"/> method.
        /// </summary>
        public override string ToString()
        {
            // Returns null when Caption has not been set.
            return Caption;
        }
    }
}
