/*
 * Stores a rows-by-columns grid of booleans and allocates storage only when a true value is
 * written. The indexer setter creates the outer row array, and then the BitArray for a row, on the
 * first true write; false writes to unallocated storage are dropped, and reads of it return false.
 * Initialize changes the logical size and clears the grid, reusing existing rows when the outer
 * array is long enough.
 */
#region Using directives

using System;
using System.Collections;

#endregion // Using directives

namespace Infragistics.Collections
{
	internal class MDBitArray
	{
		#region Private Members
		int _columnCount;
		int _rowCount;
		BitArray[] _items;
		#endregion

		#region Constructor
		internal MDBitArray(int rows, int columns)
		{
			this.Initialize( rows, columns );
		} 
		#endregion

		#region Properties

		#region Public

		public int ColumnCount
		{
			get { return _columnCount; }
		}

		public bool HasData
		{
			get
			{
				if (_items != null)
				{
					// Scans every allocated row, including any beyond RowCount, but only the first
					// ColumnCount bits of each.
					for (int r = 0; r < _items.Length; r++)
					{
						BitArray row = _items[r];
						if (row != null)
						{
							for (int c = 0; c < _columnCount; c++)
								if ( row[c] )
									return true;
						}
					}
				}

				return false;
			}
		}

		public int RowCount
		{
			get { return _rowCount; }
		}

		#endregion // Public
		#endregion // Properties

		#region Methods

		#region Public

		public bool this[int row, int column] 
		{
			get
			{
				if ( row < 0 || row >= this._rowCount ||
					column < 0 || column >= this._columnCount )
					throw new ArgumentOutOfRangeException();			

				if (_items == null)
					return false;

				BitArray rows = _items[row];

				if (rows == null)
					return false;

				return rows[column];
			}
			set
			{
				if ( row < 0 || row >= this._rowCount ||
					column < 0 || column >= this._columnCount )
					throw new ArgumentOutOfRangeException();			

				if (_items == null)
				{
					if (!value)
						return;

					// Sized by the current RowCount; a later Initialize with more rows discards
					// it.
					_items = new BitArray[_rowCount];
				}

				BitArray rows = _items[row];
				if (rows == null)
				{
					if (!value)
						return;

					// the array of rows will always have enough columns
					_items[row] = rows = new BitArray(_columnCount);
				}

				rows[column] = value;
			}
		}

		public bool HasRow(int row)
		{
			if (row < 0 || row >= this._rowCount)
				throw new ArgumentOutOfRangeException();			

			// True once storage for the row exists, even if every bit in it is false, because
			// Initialize clears rows without freeing them.
			return _items != null && _items[row] != null;
		}

		public void Initialize(int rows, int columns)
		{
			if (rows < 0 || columns < 0 )
				throw new ArgumentOutOfRangeException();			

			if ( _items != null )
			{
				// Example: after Initialize(3,4) and a true write, Initialize(2,5) keeps the outer
				// array of 3 and resizes each existing row to 5 bits, cleared; Initialize(4,5)
				// would drop it instead.
				if ( rows > _items.Length )
				{
					// the outer isn't enough for the rows so just get rid of it
					_items = null;
				}
				else
				{
					for (int r = 0; r < _items.Length; r++)
					{
						BitArray row = _items[r];
						if (row != null)
						{
							row.Length = columns;

							row.SetAll(false);
						}
					}
				}
			}
			
			this._rowCount = rows;
			this._columnCount = columns;			
		}
		#endregion // Public

		#endregion // Methods
	}
}
