namespace Infragistics.Controls.Grids.Core
{
    using System;
    using System.Collections.Generic;
    using System.Text;
    using Infragistics.Documents.Excel;
    using Infragistics.Documents.Excel.FormulaUtilities;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// Represents a range of cells within an <see cref="Worksheet"/>.
    /// </summary>
    /// <example>
    /// <p class="body">An example would be the following code:</p>
    /// <code language="cs">
    /// SpreadsheetCellRange range = new SpreadsheetCellRange( 0, 0, 4, 8 );
    /// SpreadsheetCellRange range = new SpreadsheetCellRange( SpreadsheetCellRange.FullSheet );
    /// SpreadsheetCellRange range = new SpreadsheetCellRange( "A1:E8" );
    /// </code>
    /// </example>
    [WpfWidget]
    [WFWidget]
    internal struct SpreadsheetCellRange : IWidgetInternalObject, IEquatable<SpreadsheetCellRange>
    {
        #region Members

        /// <summary>
        /// Returns a <see cref="IsEmpty"/> SpreadsheetCellRange.
        /// </summary>
        public static readonly SpreadsheetCellRange Empty;

        /// <summary>
        /// Invariant: first is never greater than last in either dimension, because every
        /// constructor normalises with Min and Max.
        /// </summary>
        private int _firstColumn;
        private int _lastColumn;
        private int _firstRow;
        private int _lastRow;
        /// <summary>
        /// The hash is computed once at construction, because the fields never change after the
        /// constructor runs.
        /// </summary>
        private int _hashCode;

        #endregion // Members
        
        #region IWidgetInternalObject
        
        object IWidgetInternalObject.ExternalObject { get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCellRange(this); } }

        #endregion //IWidgetInternalObject

        #region Constructor
        /// <summary>
        /// Empty uses -1 in all four fields; it is the only range with negative indexes that the
        /// constructors allow.
        /// </summary>
        static SpreadsheetCellRange() 
        {
            // Empty is assigned in the static constructor, not a field initializer, so it goes
            // through the same constructor path as any other range.
            SpreadsheetCellRange.Empty = new SpreadsheetCellRange( -1, -1, -1, -1 );
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCellRange"/> struct
        /// </summary>
        /// <param name="firstRow">The index of the first row of the region.</param>
        /// <param name="firstColumn">The index of the first column of the region.</param>
        public SpreadsheetCellRange(int firstRow, int firstColumn)
            : this(firstRow, firstColumn, firstRow, firstColumn)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCellRange"/> struct
        /// </summary>
        /// <param name="firstRow">The index of the first row of the region.</param>
        /// <param name="firstColumn">The index of the first column of the region.</param>
        /// <param name="lastRow">The index of the last row of the region.</param>
        /// <param name="lastColumn">The index of the last column of the region.</param>
        public SpreadsheetCellRange(int firstRow, int firstColumn, int lastRow, int lastColumn)
        {
            // Validation is skipped only when all four values are -1, so the Empty sentinel can be
            // built; any other mix containing a negative value throws.
            if (firstRow != -1 || lastRow != -1 || firstColumn != -1 || lastColumn != -1)
            {
                VerifyIndex(firstRow, "firstRow");
                VerifyIndex(lastRow, "lastRow");
                VerifyIndex(firstColumn, "firstColumn");
                VerifyIndex(lastColumn, "lastColumn");
            }

            // Corners may be given in any order. For example (5, 8, 2, 1) stores rows 2 to 5 and
            // columns 1 to 8.
            _firstRow    = Math.Min( firstRow, lastRow );
            _lastRow     = Math.Max( firstRow, lastRow );
            _firstColumn = Math.Min( firstColumn, lastColumn );
            _lastColumn  = Math.Max( firstColumn, lastColumn );

            // Each bound is shifted 5 bits further than the one before it. For rows 2 to 5 and
            // columns 1 to 8: 2 ^ 160 ^ 1024 ^ 262144 = 263330. Large indexes overlap in their
            // bits, so the hash is not unique.
            _hashCode = _firstRow ^ ( _lastRow << 5 ) ^ ( _firstColumn << 10 ) ^ ( _lastColumn << 15 );
        }


        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCellRange"/> struct
        /// </summary>
        /// <param name="address">The A1 address of the region (i.e., "A1:H10").</param>
        public SpreadsheetCellRange(string address)
        {
            // For a single-cell address the last row comes back negative; that case is handled
            // just below.
            Utilities.ParseA1RegionAddress(address, WorkbookFormat.Excel2007, System.Globalization.CultureInfo.CurrentCulture, out int firstRow, out short firstColumn, out int lastRow, out short lastColumn );

            // Both rows negative means the text did not parse; this check is the only error path
            // for the address form.
            if (lastRow < 0 && firstRow < 0)
            {
                throw new ArgumentException(string.Format("The specified address '{0}' is not a valid A1 cell range address.", address));
            }

            // A single-cell address such as "B3" becomes a one-cell range by copying its first
            // corner to its last.
            if ( lastRow < 0 )
            {
                lastRow    = firstRow;
                lastColumn = firstColumn;
            }

            // This path cannot produce Empty, because -1 fails validation here, unlike the index
            // constructor.
            VerifyIndex(firstRow, "firstRow");
            VerifyIndex(lastRow, "lastRow");
            VerifyIndex(firstColumn, "firstColumn");
            VerifyIndex(lastColumn, "lastColumn");

            _firstRow = Math.Min(firstRow, lastRow);
            _lastRow = Math.Max(firstRow, lastRow);
            _firstColumn = Math.Min(firstColumn, lastColumn);
            _lastColumn = Math.Max(firstColumn, lastColumn);

            _hashCode = _firstRow ^ (_lastRow << 5) ^ (_firstColumn << 10) ^ (_lastColumn << 15);
        }

        #endregion //Constructor

        #region Public Methods

        #region Equality

        /// <summary>
        /// Returns a <see cref="System.Boolean"/> indicating whether this <see cref="SpreadsheetCellRange"/> is equal to the specified <paramref name="obj"/>.
        /// </summary>
        /// <param name="obj">The other item.</param>
        /// <returns>True if equal otherwise false.</returns>
        public override bool Equals(object obj)
        {
            return obj is SpreadsheetCellRange && this.Equals((SpreadsheetCellRange)obj);
        }

        /// <summary>
        /// Returns the hash code 
        /// </summary>
        public override int GetHashCode()
        {
            return _hashCode;
        }

        /// <summary>
        /// Gets an A1 style string representation of this range.
        /// </summary>
        /// <returns>A string representation of this instance.</returns>
        public override string ToString()
        {
            return this.ToString(CellReferenceMode.A1);
        }

        /// <summary>
        /// Comparison operator.
        /// </summary>
        /// <param name="d1">The first range.</param>
        /// <param name="d2">The second range.</param>
        public static bool operator ==(SpreadsheetCellRange d1, SpreadsheetCellRange d2)
        {
            return d1.Equals(d2);
        }
        /// <summary>
        /// Comparison operator.
        /// </summary>
        /// <param name="d1">The first range.</param>
        /// <param name="d2">The second range.</param>
        public static bool operator !=(SpreadsheetCellRange d1, SpreadsheetCellRange d2)
        {
            return !(d1 == d2);
        }

        #endregion  // Equality

        #region Intersect

        /// <summary>
        /// Returns the intersection of this <see cref="SpreadsheetCellRange"/> with another.
        /// </summary>
        /// <param name="range">The other <see cref="SpreadsheetCellRange"/>.</param>
        /// <returns>The intersection of the two ranges or <see cref="SpreadsheetCellRange">Empty</see>.</returns>
        public SpreadsheetCellRange Intersect(SpreadsheetCellRange range)
        {
            // The Empty sentinel lies entirely at -1, so it never overlaps a valid range, and the
            // result is then Empty.
            if (!this.IntersectsWith(range))
            {
                return Empty;
            }

            // The larger of the two first bounds and the smaller of the two last bounds give the
            // overlap; for example A1:C3 with B2:E5 gives B2:C3.
            return new SpreadsheetCellRange(
                _firstRow < range._firstRow ? range._firstRow : _firstRow,
                _firstColumn < range._firstColumn ? range._firstColumn : _firstColumn,
                _lastRow > range._lastRow ? range._lastRow : _lastRow,
                _lastColumn > range._lastColumn ? range._lastColumn : _lastColumn
            );
        }

        /// <summary>
        /// Returns a Boolean indicating of this <see cref="SpreadsheetCellRange"/> overlaps another.
        /// </summary>
        /// <param name="range">The other <see cref="SpreadsheetCellRange"/>.</param>
        /// <returns>True if the ranges overlap.</returns>
        public bool IntersectsWith(SpreadsheetCellRange range)
        {
            // The bounds are inclusive, so ranges that share only one edge row or edge column
            // still count as overlapping.
            return 
                range._firstRow <= _lastRow &&
                range._lastRow >= _firstRow &&
                range._firstColumn <= _lastColumn &&
                range._lastColumn >= _firstColumn;
        }

        #endregion // Intersect

        #region ToString
        /// <summary>
        /// Gets a string representation of this range using the specified <see cref="CellReferenceMode"/>
        /// </summary>
        /// <param name="mode">The reference mode used to build the string.</param>
        /// <returns>A string representation of this range.</returns>
        public string ToString(CellReferenceMode mode)
        {
            // Only A1 mode is rendered relative; any other mode passes false and gets an absolute
            // reference.
            return this.ToString(mode, mode == CellReferenceMode.A1);
        }

        internal string ToString(CellReferenceMode mode, bool isRelative)
        {
            string firstAddress = CellAddress.GetCellReferenceString(_firstRow, _firstColumn, WorkbookFormat.Excel2007, isRelative, isRelative, -1, -1, false, mode);

            // A single cell is written without a colon, so a one-cell range prints as "B2" and not
            // "B2:B2".
            if (this.IsSingleCell)
            {
                return firstAddress;
            }

            string lastAdress = CellAddress.GetCellReferenceString(_lastRow, _lastColumn, WorkbookFormat.Excel2007, isRelative, isRelative, -1, -1, false, mode);

            return string.Format("{0}{1}{2}", firstAddress, ':', lastAdress);
        }

        #endregion // ToString

        #region Union

        /// <summary>
        /// Returns the union of this <see cref="SpreadsheetCellRange"/> and another.
        /// </summary>
        /// <param name="range">The other <see cref="SpreadsheetCellRange"/>.</param>
        /// <returns>The new range.</returns>
        public SpreadsheetCellRange Union(SpreadsheetCellRange range)
        {
            // Empty is handled first; otherwise the -1 fields would win the Min comparison and
            // stretch the union to row and column 0.
            if ( this.IsEmpty )
            {
                return range;
            }

            if ( range.IsEmpty )
            {
                return this;
            }

            // The result is the bounding box, not the set union; for example A1:A1 with C3:C3
            // gives A1:C3, which includes cells that are in neither range.
            return new SpreadsheetCellRange(
                _firstRow < range._firstRow ? _firstRow : range._firstRow,
                _firstColumn < range._firstColumn ? _firstColumn : range._firstColumn,
                _lastRow > range._lastRow ? _lastRow : range._lastRow,
                _lastColumn > range._lastColumn ? _lastColumn : range._lastColumn
                );
        }
        #endregion //Union

        #endregion //Public Methods

        #region Internal Methods

        /// <summary>
        /// A null or empty string yields an empty array. Empty pieces between commas are dropped
        /// and each piece is trimmed, so "A1, ,B2" gives two ranges; any invalid piece throws.
        /// </summary>
        internal static SpreadsheetCellRange[] CreateRanges(string rangesAddress)
        {
            string[] split = null;

            if ( rangesAddress != null && rangesAddress.Length > 0 )
            {
                split = Array.FindAll(rangesAddress.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries), s => s.Trim().Length > 0);
            }

            int count = split == null ? 0 : split.Length;

            SpreadsheetCellRange[] ranges = new SpreadsheetCellRange[count];
            
            for (int i = 0; i < count; i++)
            {
                string item = split[i].Trim();
                ranges[i] = new SpreadsheetCellRange(item);
            }

            return ranges;
        }

        /// <summary>
        /// All pairs are compared, which is O(n²). Only distinct indexes are compared, so a single
        /// range never counts as overlapping itself.
        /// </summary>
        internal static bool HasAnyOverlappingRanges(System.Collections.Generic.IList<SpreadsheetCellRange> cellRanges)
        {
            for (int i = 0, count = cellRanges.Count; i < count; i++)
            {
                var r1 = cellRanges[i];

                for (int j = i + 1; j < count; j++)
                {
                    if (cellRanges[j].IntersectsWith(r1))
                    {
                        return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Null and empty lists both give an empty string; the one-item case skips the
        /// StringBuilder.
        /// </summary>
        internal static string ToString(IList<SpreadsheetCellRange> ranges, CellReferenceMode mode, char separator = ',')
        {
            if (ranges == null || ranges.Count == 0 )
            {
                return string.Empty;
            }

            if (ranges.Count == 1)
            {
                return ranges[0].ToString(mode);
            }

            StringBuilder sb = new StringBuilder();

            foreach ( var r in ranges )
            {
                // The separator is added only after the first item, so there is never a leading or
                // trailing separator.
                if ( sb.Length > 0 )
                {
                    sb.Append(separator);
                }

                sb.Append(r.ToString(mode));
            }

            return sb.ToString();
        }

        #endregion //Internal Methods

        #region Public Properties

        /// <summary>
        /// Returns the index of the first column of the range.
        /// </summary>
        public int FirstColumn
        {
            get { return _firstColumn; }
        }

        /// <summary>
        /// Returns the index of the first row of the range.
        /// </summary>
        public int FirstRow 
        {
            get { return _firstRow; }
        }

        /// <summary>
        /// The count is inclusive; rows 2 to 5 give 4. For Empty it is 1, because -1 - -1 + 1 = 1.
        /// </summary>
        internal int Height
        {
            get { return _lastRow - _firstRow + 1; }
        }


        /// <summary>
        /// Returns a <see cref="System.Boolean"/> indicating whether this range is a single cell.
        /// </summary>
        public bool IsSingleCell 
        {
            // Empty also reports a single cell, since all of its bounds are equal.
            get { return this._firstColumn == this._lastColumn && this._firstRow == this._lastRow; }
        }

        /// <summary>
        /// Returns an indication of whether the range is empty (equal to <see cref="SpreadsheetCellRange.Empty"/>)
        /// </summary>
        public bool IsEmpty 
        {
            // Only the exact sentinel counts as empty; every validly constructed range has at
            // least one cell.
            get { return this == SpreadsheetCellRange.Empty; }
        }

        /// <summary>
        /// Returns the index of the last column of the range.
        /// </summary>
        public int LastColumn 
        {
            get { return _lastColumn; }
        }

        /// <summary>
        /// Returns the index of the last row of the range.
        /// </summary>
        public int LastRow 
        {
            get { return _lastRow; }
        }

        /// <summary>
        /// Returns the <see cref="SpreadsheetCell"/> in lower-right of the range.
        /// </summary>
        internal SpreadsheetCell LowerRight 
        {
            // Calling this on Empty throws, because -1 fails the SpreadsheetCell index check.
            get { return new SpreadsheetCell(_lastRow, _lastColumn); }
        }

        /// <summary>
        /// Returns the <see cref="SpreadsheetCell"/> in upper-left of the range.
        /// </summary>
        internal SpreadsheetCell UpperLeft 
        {
            // Calling this on Empty throws, because -1 fails the SpreadsheetCell index check.
            get { return new SpreadsheetCell(_firstRow, _firstColumn); }
        }

        /// <summary>
        /// The count is inclusive; columns 1 to 8 give 8.
        /// </summary>
        internal int Width 
        {
            get { return _lastColumn - _firstColumn + 1; }
        }

        #endregion //Public Properties
        #region Public Methods

        /// <summary>
        /// Returns a <see cref="System.Boolean"/> indicating whether the range contains a specified row and column.
        /// </summary>
        /// <param name="row">The index of the row.</param>
        /// <param name="column">The index of the column.</param>
        /// <returns>True if this range contains the specified row and column otherwise false.</returns>
        public bool Contains(int row, int column)
        {
            // Both bounds are inclusive in each dimension.
            return column >= _firstColumn && column <= _lastColumn && row >= _firstRow && row <= _lastRow;
        }


        /// <summary>
        /// Returns a <see cref="System.Boolean"/> indicating whether the range contains a specified <paramref name="cell"/>.
        /// </summary>
        /// <param name="cell">The <see cref="SpreadsheetCell"/>.</param>
        /// <returns>True if this range contains the specified <paramref name="cell"/> otherwise false.</returns>
        public bool Contains(SpreadsheetCell cell)
        {
            return this.Contains(cell.Row, cell.Column);
        }

        /// <summary>
        /// Returns a <see cref="System.Boolean"/> indicating whether the range contains a specified *cell range*.
        /// </summary>
        /// <param name="range">The *cell range*.</param>
        /// <returns>True if this range contains the specified *cell range* otherwise false.</returns>
        public bool Contains(SpreadsheetCellRange range)
        {
            // Containment is not checked against Empty: a range contains Empty whenever its first
            // row and first column are 0, because all of Empty's fields are -1.
            return range.FirstColumn >= _firstColumn && range.LastColumn <= _lastColumn && range.FirstRow >= _firstRow && range.LastRow <= _lastRow;
        }
        #endregion //Public Methods

        #region Private Methods

        private static void VerifyIndex(int index, string name)
        {
            if (index < 0)
            {
                throw new ArgumentException("Row and column indexes must be 0 or greater.", name);
            }
        }

        #endregion //Private Methods

        #region IEquatable<SpreadsheetCellRange> Members

        /// <summary>
        /// Returns a <see cref="System.Boolean"/> indicating whether this range is equal to the specified range.
        /// </summary>
        /// <param name="other">The other range.</param>
        /// <returns>True if equal otherwise false.</returns>
        public bool Equals(SpreadsheetCellRange other)
        {
            // The cached hash is not compared; it is derived from these four fields, so equal
            // ranges always hash alike.
            return other._firstRow == this._firstRow &&
                   other._lastRow == this._lastRow &&
                   other._firstColumn == this._firstColumn &&
                   other._lastColumn == this._lastColumn;
        }

        #endregion
    }
}
