using System;
using System.Linq;
using Infragistics.Portable.Base;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;
using Infragistics.Collections;
using System.Drawing.Design;
using System.ComponentModel.Design;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel.Sorting;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// A range of cells in a spreadsheet.
	/// </summary>
	public struct SpreadsheetCellRange : IEquatable<SpreadsheetCellRange>, IWidgetExternalObject
	{
		#region Fields

		/// <summary>
		/// This is the only state. Every bound, containment test and set operation reads through
		/// this core range.
		/// </summary>
		private global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange _implementation;

		#endregion

		#region Constructors

		/// <summary>
		/// İnitializes a new instance of the <see cref="SpreadsheetCellRange"/> class with the specified address.
		/// </summary>
		/// <param name="address">The address of the range.</param>
		public SpreadsheetCellRange(string address)
			: this(new global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange(address))
		{
		}

		/// <summary>
		/// İnitializes a new instance of the <see cref="SpreadsheetCellRange"/> struct with the specified address.
		/// </summary>
		/// <param name="firstRow">The zero-based index of the first row in the range.</param>
		/// <param name="firstColumn">The zero-based index of the first column in the range.</param>
		public SpreadsheetCellRange(int firstRow, int firstColumn)
			: this(new global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange(firstRow, firstColumn))
		{
		}

		/// <summary>
		/// İnitializes a new instance of the <see cref="SpreadsheetCellRange"/> class with the specified range bounds.
		/// </summary>
		/// <param name="firstRow">The zero-based index of the first row in the range.</param>
		/// <param name="firstColumn">The zero-based index of the first column in the range.</param>
		/// <param name="lastRow">The zero-based index of the last row in the range.</param>
		/// <param name="lastColumn">The zero-based index of the last column in the range.</param>
		public SpreadsheetCellRange(int firstRow, int firstColumn, int lastRow, int lastColumn)
			: this(new global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange(firstRow, firstColumn, lastRow, lastColumn))
		{
		}

		/// <summary>
		/// Wraps a range the core has already produced, as Intersect, Union, Empty, VisibleRange
		/// and the selection's CellRanges do.
		/// </summary>
		internal SpreadsheetCellRange(global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange impl)
		{
			_implementation = impl;
		}

		#endregion

		#region Operators

		/// <summary>
		/// Indicates whether two <see cref="SpreadsheetCellRange"/> instances are exactly the same.
		/// </summary>
		/// <param name="d1">A <see cref="SpreadsheetCellRange"/> to compare with <paramref name="d2"/></param>
		/// <param name="d2">A <see cref="SpreadsheetCellRange"/> to compare with <paramref name="d1"/></param>
		/// <returns><c>true</c> if both values have exactly the same data; otherwise it returns <c>false</c></returns>
		public static bool operator ==(SpreadsheetCellRange d1, SpreadsheetCellRange d2)
		{
			// Equality uses the core type's own operators. Keep these, Equals and GetHashCode
			// pointing at the same core value so they never disagree.
			return d1._implementation == d2._implementation;
		}

		/// <summary>
		/// Indicates whether two <see cref="SpreadsheetCellRange"/> instances are not exactly the same.
		/// </summary>
		/// <param name="d1">A <see cref="SpreadsheetCellRange"/> to compare with <paramref name="d2"/></param>
		/// <param name="d2">A <see cref="SpreadsheetCellRange"/> to compare with <paramref name="d1"/></param>
		/// <returns><c>false</c> if both values have exactly the same data; otherwise it returns <c>true</c></returns>
		public static bool operator !=(SpreadsheetCellRange d1, SpreadsheetCellRange d2)
		{
			return d1._implementation != d2._implementation;
		}

		#endregion

		#region Properties

		#region FirstColumn

		/// <summary>
		/// Gets the zero-based index of the first column in the range.
		/// </summary>

		public int FirstColumn { get { return _implementation.FirstColumn; } }

		#endregion //FirstColumn

		#region FirstRow

		/// <summary>
		/// Gets the zero-based index of the first row in the range.
		/// </summary>

		public int FirstRow { get { return _implementation.FirstRow; } }

		#endregion //FirstRow

		#region Implementation

		/// <summary>
		/// Internal access to the core range, used when a range is handed back to core selection
		/// and scrolling calls.
		/// </summary>
		internal global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange Implementation { get { return _implementation; } }

		#endregion //Implementation

		#region IsEmpty

		/// <summary>
		/// Indicates whether the current range is empty.
		/// </summary>

		public bool IsEmpty { get { return _implementation.IsEmpty; } }

		#endregion //IsEmpty

		#region IsSingleCell

		/// <summary>
		/// Gets a value indicating whether the range consists of exactly one cell.
		/// </summary>

		public bool IsSingleCell { get { return _implementation.IsSingleCell; } }

		#endregion //IsSingleCell

		/// <summary>
		/// Lets shared widget code reach the core range from the public struct.
		/// </summary>
		global::System.Object global::Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return _implementation; } }

		#region LastColumn

		/// <summary>
		/// Gets the zero-based index of the last column in the range.
		/// </summary>

		public int LastColumn { get { return _implementation.LastColumn; } }

		#endregion //LastColumn

		#region LastRow

		/// <summary>
		/// Gets the zero-based index of the last row in the range.
		/// </summary>

		public int LastRow { get { return _implementation.LastRow; } }

		#endregion //LastRow

		#region Empty

		/// <summary>
		/// Represents an empty range.
		/// </summary>
		public static SpreadsheetCellRange Empty
		{
			// Builds a new wrapper around the core's empty range on each read. Equality is by
			// value, so every read of Empty compares equal to the others.
			get { return new SpreadsheetCellRange( global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange.Empty ); }
		}

		#endregion //Empty

		#endregion

		#region Methods

		#region Public Methods

		#region Contains

		/// <summary>
		/// Indicates whether a <see cref="SpreadsheetCell"/> falls inside a <see cref="SpreadsheetCellRange"/>.
		/// </summary>
		/// <param name="cell">The <see cref="SpreadsheetCell"/> for which to check range membership.</param>
		/// <returns><c>true</c> if the cell is in the current range; otherwise, returns <c>false</c>.</returns>
		public bool Contains(SpreadsheetCell cell)
		{
			// Bounds are inclusive: a range whose first row is 2 and last row is 4 contains rows
			// 2, 3 and 4.
			return _implementation.Contains( cell.Implementation );
		}

		/// <summary>
		/// Indicates whether a <see cref="SpreadsheetCellRange"/> is fully contained inside another <see cref="SpreadsheetCellRange"/>.
		/// </summary>
		/// <param name="range">The <see cref="SpreadsheetCellRange"/> to check if it is fully contained in the first range.</param>
		/// <returns><c>true</c> if the range is fully contained in the current range; otherwise, returns <c>false</c>.</returns>
		public bool Contains(SpreadsheetCellRange range)
		{
			// This overload requires full containment. B2:D4 tested against A1:C3 returns false
			// because it only overlaps, while IntersectsWith returns true for the same pair.
			return _implementation.Contains( range._implementation );
		}

		/// <summary>
		/// Indicates whether a cell at specified coordinates falls inside a <see cref="SpreadsheetCellRange"/>.
		/// </summary>
		/// <param name="row">Zero-based index of the row.</param>
		/// <param name="column">Zero-based index of the column.</param>
		/// <returns><c>true</c> if the cell is in the current range; otherwise, returns <c>false</c>.</returns>
		public bool Contains(int row, int column)
		{
			// Same test as the cell overload, but it takes raw zero-based indexes so no
			// SpreadsheetCell has to be built.
			return _implementation.Contains( row, column );
		}

		#endregion //Contains

		#region Equals

		/// <summary>
		/// Indicates whether the current object is equal to another object of the same type.
		/// </summary>
		/// <param name="other">The an object to compare with this object.</param>
		/// <returns>true if the current object is equal to the <paramref name="other"/> parameter; otherwise, false</returns>
		public bool Equals(SpreadsheetCellRange other)
		{
            return _implementation.Equals(other._implementation);
        }

		/// <summary>
		///  Returns a value indicating whether this instance is equal to the specified <paramref name="other"/> object.
		/// </summary>
		/// <param name="other">An object to compare to this instance.</param>
		/// <returns><c>true</c> if <paramref name="other"/> is a <see cref="SpreadsheetCellRange"/> that has the same value; otherwise, <c>false</c>.</returns>
		public override bool Equals(object other)
		{
            // Only a boxed SpreadsheetCellRange can match; null or any other type returns false.
            if (other is SpreadsheetCellRange)
            {
                SpreadsheetCellRange sobj = (SpreadsheetCellRange)other;
                return sobj._implementation.Equals(this._implementation);
            }

            return false;
        }

		#endregion //Equals

		#region GetHashCode

		/// <summary>
		/// Returns the hash code for this instance.
		/// </summary>
		/// <returns>A 32-bit signed integer hash code.</returns>
		public override int GetHashCode()
		{
			// Comes from the same core value as Equals, so equal ranges hash alike in sets and
			// dictionaries.
			return _implementation.GetHashCode();
		}

		#endregion //GetHashCode

		#region Intersect

		/// <summary>
		/// Returns a new <see cref="SpreadsheetCellRange"/> that represents the intersection of two ranges.
		/// </summary>
		/// <param name="range">The range to intersect with the current one.</param>
		/// <returns>A new <see cref="SpreadsheetCellRange"/> instance containing the bounds of the intersection; if the ranges do not intersect, the returned range is <see cref="Empty"/>.</returns>
		public SpreadsheetCellRange Intersect(SpreadsheetCellRange range)
		{
			// Example with zero-based bounds: rows 0-2, columns 0-2 (A1:C3) intersected with rows
			// 1-3, columns 1-3 (B2:D4) gives rows 1-2, columns 1-2 (B2:C3). Ranges that do not
			// overlap give Empty.
			return new SpreadsheetCellRange( _implementation.Intersect( range._implementation ) );
		}

		#endregion //Intersect

		#region IntersectsWith

		/// <summary>
		/// Indicates whether two ranges intersect.
		/// </summary>
		/// <param name="range">The second range.</param>
		/// <returns><c>true</c> if the current range intersects with the <paramref name="range"/>, <c>false</c> otherwise.</returns>
		public bool IntersectsWith(SpreadsheetCellRange range)
		{
			// Partial overlap is enough here, unlike Contains with a range argument.
			return _implementation.IntersectsWith( range._implementation );
		}

		#endregion //IntersectsWith

		#region ToString

		/// <summary>
		/// Returns a string representation of this instance.
		/// </summary>
		/// <returns>The string representation of the object.</returns>
		public override string ToString()
		{
			return _implementation.ToString();
		}

		/// <summary>
		/// Returns a string representation of this instance using the specified <paramref name="mode"/> to format each cell in the range.
		/// </summary>
		/// <returns>The string representation of the object.</returns>
		public string ToString(CellReferenceMode mode)
		{
			// The mode decides how each cell of the range is written; the parameterless overload
			// leaves that choice to the core.
			return _implementation.ToString( mode );
		}

		#endregion //ToString

		#region Union

		/// <summary>
		/// Returns a new <see cref="SpreadsheetCellRange"/> that represents the union of two ranges.
		/// </summary>
		/// <param name="range">The range to union with the current one.</param>
		/// <returns>A new <see cref="SpreadsheetCellRange"/> instance containing the bounds of the union of the two ranges.</returns>
		public SpreadsheetCellRange Union(SpreadsheetCellRange range)
		{
			// Returns the bounding range, not a set of cells. A1 with C3 gives A1:C3, which also
			// covers B2 and other cells that were in neither input.
			return new SpreadsheetCellRange( _implementation.Union( range._implementation ) );
		}

		#endregion //Union

		#endregion //Public Methods

		#endregion //Methods
	}
}
