using System.ComponentModel;

namespace Infragistics.Olap.Core
{
    using Data;

    /// <summary>
    /// Represents an object which is used to control the display of the document.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class TableViewSettings
    {
        /// <summary>
        /// Indicates whether parents are displayed before children for the columns.
        /// </summary>
        public bool IsParentInFrontForColumns { get; set; }

        /// <summary>
        /// Indicates whether parents are displayed before children for the rows.
        /// </summary>
        public bool IsParentInFrontForRows { get; set; }

        /// <summary>
        /// Gets or sets the layout of the rows.
        /// </summary>
        /// <value>Could be either Tiled or Outline.</value>
        public RowHeaderLayout RowHeaderLayout { get; set; }

        /// <summary>
        /// Arranges levels and measures on the column axis horizontally. If CompactColumnHeaders is true then a levels will be displayed on top of measures.
        /// Otherwise measures will be displayed above levels.
        /// </summary>
        /// <value>Distribution of the levels and measures on the column axis.</value>
        public bool CompactColumnHeaders { get; set; }
    }
}
