/*
 * Stores a rows-by-columns grid of reference values and allocates storage only on the first
 * non-null write. The outer array is created on the first such write and each row array on the
 * first write to that row; null writes to unallocated storage are dropped, and reads of it return
 * null. Row arrays are sized to _maxColumnCount, the largest column count ever passed to
 * Initialize, so later size changes can reuse them.
 */
#region Using directives

using System;

#endregion // Using directives

namespace Infragistics.Collections
{
	internal class MDList<T> where T : class
	{
		#region Private Members
		int _columnCount;
		int _rowCount;
		T[][] _items;
		/// <summary>
		/// Never decreases; row arrays are allocated with this length, so a later Initialize with
		/// fewer columns can keep them.
		/// </summary>
		int _maxColumnCount;
		#endregion

		#region Constructor
		internal MDList(int rows, int columns)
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
					for (int r = 0; r < _rowCount; r++)
					{
						T[] row = _items[r];

						if (row != null)
						{
							for (int c = 0; c < _columnCount; c++)
							{
								if ( row[c] != null)
									return true;
							}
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

		public T this[int row, int column] 
		{
			get
			{
				if ( row < 0 || row >= this._rowCount ||
					column < 0 || column >= this._columnCount )
					throw new ArgumentOutOfRangeException();			

				if (_items == null)
					return null;

				T[] rows = _items[row];
				if (rows == null)
					return null;

				return rows[column];
			}
			set
			{
				if ( row < 0 || row >= this._rowCount ||
					column < 0 || column >= this._columnCount )
					throw new ArgumentOutOfRangeException();			

				if (_items == null)
				{
					if (value == null)
						return;

					// Sized by the current RowCount; Initialize drops it when asked for more rows
					// than it holds.
					_items = new T[_rowCount][];
				}

				T[] rows = _items[row];
				if (rows == null)
				{
					if (value == null)
						return;

					// the array of rows will always have enough columns
					_items[row] = rows = new T[_maxColumnCount];
				}

				rows[column] = value;
			}
		}

		public bool HasRow(int row)
		{
			if (row < 0 || row >= this._rowCount)
								throw new ArgumentOutOfRangeException();			

			// True once a row array exists, even if Initialize has cleared all its entries.
			return _items != null && _items[row] != null;
		}

		public void Initialize(int rows, int columns)
		{
			if (rows < 0 || columns < 0 )
				throw new ArgumentOutOfRangeException();			

			if ( _items != null )
			{
				// Example: MDList(2,3) with one value set, then Initialize(2,5). The outer array
				// of 2 is long enough, but 5 exceeds the maximum of 3, so every row is dropped and
				// later rows are allocated with length 5.
				if ( rows > _items.Length )
				{
					// the outer isn't enough for the rows so just get rid of it
					_items = null;
				}
				else if ( columns <= _maxColumnCount )
				{
					// Uses the old RowCount and ColumnCount, which are updated only after this, so
					// the region writable under the old size is what gets cleared.
					for (int r = 0; r < _rowCount; r++)
					{
						T[] row = _items[r];

						if (row != null)
						{
							for (int c = 0; c < _columnCount; c++)
								row[c] = null;
						}
					}
				}
				else
					// the inner list has fewer column but the outer is large enough
					// so just clear all of it
					Array.Clear( _items, 0, _items.Length );
			}

			if (columns > _maxColumnCount)
				_maxColumnCount = columns;
			
			this._rowCount = rows;
			this._columnCount = columns;			
		}
		#endregion // Public

		#endregion // Methods
	}
}
