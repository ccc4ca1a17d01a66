using Infragistics.Olap.Core.Data;
using System;
using System.ComponentModel;

namespace Infragistics.Olap.Core
{
    /// <summary>
    /// Represents an individual data cell
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class TableViewResultCell
    {
        /// <summary>
        /// Gets the value associated with this cell.
        /// </summary>
        public object Value { get; set; }

        /// <summary>
        /// Gets the formatted value associated with this cell.
        /// </summary>
        public string FormattedValue { get; set; }

        /// <summary>
        /// Represents the cell ordinal.
        /// </summary>
        public int CellOrdinal { get; set; }

        /// <summary>
        /// Represents the index of this cell in the underlying result cell list.
        /// </summary>
        public int ResultCellIndex { get; set; }

        /// <summary>
        /// Represents the datatype of cell value.
        /// </summary>
        public Type DataType { get; set; }
    }
}
