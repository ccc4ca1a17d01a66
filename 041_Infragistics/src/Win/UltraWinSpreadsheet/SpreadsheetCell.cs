using System;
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
	/// Represents a cell of a <see cref="UltraSpreadsheet"/>'s <see cref="UltraSpreadsheet.ActiveWorksheet"/>.
	/// </summary>
	public struct SpreadsheetCell : IEquatable<SpreadsheetCell>, IWidgetExternalObject
	{
		#region Fields

		/// <summary>
		/// This is the only state the struct holds. Equality, hashing and text all come from this
		/// core cell, so two wrappers agree exactly when their core cells do.
		/// </summary>
		private global::Infragistics.Controls.Grids.Core.SpreadsheetCell _implementation;

		#endregion

		#region Constructors

		/// <summary>
		/// İnitializes a new instance of the <see cref="SpreadsheetCell"/> class with the specified address.
		/// </summary>
		/// <param name="address">The address of the cell.</param>
		public SpreadsheetCell(string address)
			: this(new global::Infragistics.Controls.Grids.Core.SpreadsheetCell(address))
		{
		}

		/// <summary>
		/// İnitializes a new instance of the <see cref="SpreadsheetCell"/> class with the specified row and column.
		/// </summary>
		/// <param name="row">The zero-based index of the row.</param>
		/// <param name="column">The zero-based index of the column.</param>
		public SpreadsheetCell(int row, int column)
			: this(new global::Infragistics.Controls.Grids.Core.SpreadsheetCell(row, column))
		{
		}

		/// <summary>
		/// Wraps a cell the core has already built, as hit-test results and the active cell do, so
		/// no address is parsed again.
		/// </summary>
		internal SpreadsheetCell(global::Infragistics.Controls.Grids.Core.SpreadsheetCell impl)
		{
			_implementation = impl;
		}

		#endregion

		#region Operators

		/// <summary>
		/// Indicates whether two <see cref="SpreadsheetCell"/> instances are exactly the same.
		/// </summary>
		/// <param name="d1">A <see cref="SpreadsheetCell"/> to compare with <paramref name="d2"/></param>
		/// <param name="d2">A <see cref="SpreadsheetCell"/> to compare with <paramref name="d1"/></param>
		/// <returns><c>true</c> if both values have exactly the same data; otherwise it returns <c>false</c></returns>
		public static bool operator ==(SpreadsheetCell d1, SpreadsheetCell d2)
		{
			// Both operators use the core type's own == and !=. They must stay in step with Equals
			// and GetHashCode below, which read the same core value.
			return d1._implementation == d2._implementation;
		}

		/// <summary>
		/// Indicates whether two <see cref="SpreadsheetCell"/> instances are not exactly the same.
		/// </summary>
		/// <param name="d1">A <see cref="SpreadsheetCell"/> to compare with <paramref name="d2"/></param>
		/// <param name="d2">A <see cref="SpreadsheetCell"/> to compare with <paramref name="d1"/></param>
		/// <returns><c>false</c> if both values have exactly the same data; otherwise it returns <c>true</c></returns>
		public static bool operator !=(SpreadsheetCell d1, SpreadsheetCell d2)
		{
			return d1._implementation != d2._implementation;
		}

		#endregion

		#region Properties

		#region Column

		/// <summary>
		/// Gets the zero-based index of the cell column.
		/// </summary>

		public int Column { get { return _implementation.Column; } }

		#endregion //Column

		#region Implementation

		internal global::Infragistics.Controls.Grids.Core.SpreadsheetCell Implementation { get { return _implementation; } }

		#endregion //Implementation

		/// <summary>
		/// Lets shared widget code reach the core cell from the public struct without going through
		/// the internal Implementation property.
		/// </summary>
		global::System.Object global::Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return _implementation; } }

		#region Row

		/// <summary>
		/// Gets the zero-based index of the cell row.
		/// </summary>

		public int Row { get { return _implementation.Row; } }

		#endregion //Row

		#endregion

		#region Methods

		#region Public Methods

		#region Equals

		/// <summary>
		/// Indicates whether the current object is equal to another object of the same type.
		/// </summary>
		/// <param name="other">The an object to compare with this object.</param>
		/// <returns>true if the current object is equal to the <paramref name="other"/> parameter; otherwise, false</returns>
		public bool Equals(SpreadsheetCell other)
		{
            return _implementation.Equals(other._implementation);
        }

		/// <summary>
		///  Returns a value indicating whether this instance is equal to the specified <paramref name="other"/> object.
		/// </summary>
		/// <param name="other">An object to compare to this instance.</param>
		/// <returns><c>true</c> if <paramref name="other"/> is a <see cref="SpreadsheetCell"/> that has the same value; otherwise, <c>false</c>.</returns>
		public override bool Equals(object other)
		{
            // Only a boxed SpreadsheetCell can match. Null, a boxed core cell or any other type
            // returns false, even when it names the same address.
            if (other is SpreadsheetCell)
            {
                SpreadsheetCell sobj = (SpreadsheetCell)other;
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
			// Comes from the same core value as Equals, so cells that compare equal also hash
			// alike in dictionaries and sets.
			return _implementation.GetHashCode();
		}

		#endregion //GetHashCode

		#region ToString

		/// <summary>
		/// Returns a string representation of this instance.
		/// </summary>
		/// <returns>The string representation of the object.</returns>
		public override string ToString()
		{
			// The text comes entirely from the core cell; this struct adds no formatting of its
			// own.
			return _implementation.ToString();
		}

		#endregion //ToString

		#endregion //Public Methods

		#endregion //Methods
	}
}
