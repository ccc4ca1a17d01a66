namespace Infragistics.Controls.Grids.Core
{
    using System;
    using Infragistics.Documents.Excel;
    using Infragistics.Documents.Excel.FormulaUtilities;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// Represents the address of a cell within a <see cref="Worksheet"/>.
    /// </summary>
    /// <remarks>
    /// <p class="body">Rows and columns are indexes of 0.</p>
    /// </remarks>
    /// <example>
    /// <p class="body">An example would be the following code:</p>
    /// <code language="cs">
    /// SpreadsheetCell cell = new SpreadsheetCell( 3, 5 );
    /// SpreadsheetCell cell = new SpreadsheetCell( "E4" );
    /// </code>
    /// </example>
    [WpfWidget]
    [WFWidget]
    internal struct SpreadsheetCell : IWidgetInternalObject, IEquatable<SpreadsheetCell>
    {
        #region Member Variables

        /// <summary>
        /// Both indexes are zero-based; the default struct value is row 0, column 0, which is a
        /// valid cell A1.
        /// </summary>
        private int _column;
        private int _row;

        #endregion // Member Variables

        #region IWidgetInternalObject
        
        /// <summary>
        /// A new wrapper is created on every read, because a struct keeps no cached wrapper.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this); } }

        #endregion //IWidgetInternalObject

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCell"/> struct
        /// </summary>
        /// <param name="row">The row index of the cell (0-based).</param>
        /// <param name="column">The column index of the cell (0-based).</param>
        public SpreadsheetCell(int row, int column)
        {
            // Only negative values are rejected; no upper bound is checked here, so indexes beyond
            // the worksheet limits pass this constructor.
            VerifyIndex( row, "row" );
            VerifyIndex( column, "column" );

            _row    = row;
            _column = column;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCell"/> struct
        /// </summary>
        /// <param name="address">An A1-style cell address (i.e., "E4").</param>
        /// <remarks>
        /// <p class="body">Cell addresses are not case-sensative and may optionally include dollar signs representing cell and/or column locking.</p>
        /// </remarks>
        public SpreadsheetCell(string address)
        {
            short columnIndex;
            int rowIndex;
            // The address is parsed against Excel 2007 limits and the current culture, so its
            // result can depend on the thread culture.
            if (!Utilities.ParseA1CellAddress(address, WorkbookFormat.Excel2007, System.Globalization.CultureInfo.CurrentCulture, out columnIndex, out rowIndex))
            {
                // A false result from the parser is surfaced as an ArgumentException that quotes
                // the rejected text.
                throw new ArgumentException(string.Format("The specified address '{0}' is not a valid A1 cell address.", address));
            }

            _row = rowIndex;
            _column = columnIndex;
        }


        #endregion //Constructor

        #region Public Methods

        #region Equalities / ToString

        /// <summary>
        /// Returns a <see cref="System.Boolean" /> indicating whether this instance is equal to a specified <paramref name="obj"/>
        /// </summary>
        /// <param name="obj">The item on which to evaluate equality.</param>
        /// <returns>True if equal otherwise false.</returns>
        public override bool Equals(object obj)
        {
            return obj is SpreadsheetCell && this.Equals((SpreadsheetCell)obj);
        }

        /// <summary>
        /// Returns the hash code 
        /// </summary>
        public override int GetHashCode()
        {
            // Columns are shifted by 8 bits so that (row 1, column 0) and (row 0, column 1) hash
            // differently, giving 1 and 256. Collisions are still possible, for example row 256
            // with column 0 and row 0 with column 1.
            return _row ^ ( _column << 8 );
        }

        /// <summary>
        /// Returns a string representation of this instance.
        /// </summary>
        /// <returns>A string representation of this instance.</returns>
        public override string ToString()
        {
            // The two true arguments request relative row and column, so no dollar signs are
            // added; row 3, column 4 formats as "E4".
            return CellAddress.GetCellReferenceString(_row, _column, WorkbookFormat.Excel2007, true, true, -1, -1, false, CellReferenceMode.A1);
        }

        /// <summary>
        /// Comparison operator.
        /// </summary>
        /// <param name="d1">The first cell.</param>
        /// <param name="d2">The second cell.</param>
        public static bool operator ==(SpreadsheetCell d1, SpreadsheetCell d2)
        {
            return d1.Equals(d2);
        }
        /// <summary>
        /// Comparison operator.
        /// </summary>
        /// <param name="d1">The first cell.</param>
        /// <param name="d2">The second cell.</param>
        public static bool operator !=(SpreadsheetCell d1, SpreadsheetCell d2)
        {
            return !(d1 == d2);
        }

        #endregion // Equalities / ToString

        #endregion //Public Methods

        #region Public Properties

        /// <summary>
        /// Gets the row index.
        /// </summary>
        public int Row
        {
            get { return _row; }
        }

        /// <summary>
        /// Gets the column index.
        /// </summary>
        public int Column
        {
            get { return _column; }
        }

        #endregion //Public Properties

        #region Private Methods

        /// <summary>
        /// Zero is valid and only negatives throw; the message is shared for rows and columns, and
        /// the parameter name identifies which one failed.
        /// </summary>
        private static void VerifyIndex( int index, string name )
        {
            if ( index < 0 ) 
            {
                throw new ArgumentException("Row and column indexes must be 0 or greater.", name);
            }
        }

        #endregion //Private Methods

        #region IEquatable<SpreadsheetCell> Members

        /// <summary>
        /// Returns a <see cref="System.Boolean" /> indicating whether this instance is equal to the specified cell.
        /// </summary>
        /// <param name="other">The other cell.</param>
        /// <returns>True if equal otherwise false.</returns>
        public bool Equals(SpreadsheetCell other)
        {
            // Equality compares both indexes and is consistent with GetHashCode, so cells are safe
            // to use as dictionary keys.
            return other._row == this._row &&
                   other._column == this._column;
        }

        #endregion
    }

}
