using System;
using System.Collections;
using System.Collections.Generic;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Iterates over cells formats
	/// </summary>
	internal class ColumnCellFormatEnumerator : RowColumnBaseCellFormatEnumerator
	{
		#region Private Members

		private Worksheet _worksheet;
		private int _firstRow, _lastRow, _currentRow;
		private short _columnIndex;
		private WorksheetColumnBlock _columnBlock;
		private IEnumerator<WorksheetRow> _rowEnumerator;
		#endregion // Private Members

		#region Methods

		#region Public Methods

		#region Initialize

		/// <summary>
		/// Initializes formats enumerator for the specified cell range
		/// </summary>
		/// <param name="worksheet">Worksheet</param>
		/// <param name="colIndex">Column index</param>
		/// <param name="firstRow">Row index of cell range start</param>
		/// <param name="lastRow">Row index of cell range end</param>
		internal override void Initialize(Worksheet worksheet, int colIndex, int firstRow, int lastRow)
		{
			_worksheet = worksheet;
			_columnIndex = (short)colIndex;
			_columnBlock = worksheet.GetColumnBlock(_columnIndex);
			_firstRow = firstRow;
			_lastRow = lastRow;
			// A negative _currentRow marks that MoveNext has not yet run.
			_currentRow = -1;
			_rowEnumerator = null;
			_currentFormat = null;
			_currentStart = -1;
			_currentEnd = -1;
		}

		#endregion // Initialize

		#region MoveNext

		internal override bool MoveNext()
		{
			if (_currentEnd >= _lastRow)
			{
				// no more cells to enumerate
				_currentFormat = null;
				// Start and end are parked past the range so that repeated calls keep returning
				// false.
				_currentStart = _currentEnd = _lastRow + 1;
				return false;
			}

			// move to the next cell
			if (_currentRow < 0)
			{
				_currentRow = _firstRow;

				// get enumerator over rows
				_rowEnumerator = _worksheet.Rows.GetItemsInRange(_firstRow, _lastRow).GetEnumerator();
				// An empty enumerator is replaced by null, so every later row falls back to the
				// column block format.
				if (!_rowEnumerator.MoveNext())
					_rowEnumerator = null;
			}
			else
			{
				// The next run starts right after the previous one, so runs cover the range with
				// no gaps.
				_currentRow = _currentEnd + 1;
			}

			// skip to the first row with the index >= _currentRow
			while (_rowEnumerator != null)
			{
				WorksheetRow row = _rowEnumerator.Current;
				if (row.Index >= _currentRow)
					break;
				if (!_rowEnumerator.MoveNext())
					_rowEnumerator = null;
			}

			if (_rowEnumerator != null)
			{
				WorksheetRow row = _rowEnumerator.Current;
				if (row.Index == _currentRow)
				{
					// this row needs special processing
					WorksheetCellFormatData format = row.TryGetCellFormat(_columnIndex);

					// A row-level format applies when the cell has no format of its own.
					if (format == null && row.HasCellFormat)
						format = row.CellFormatInternal.Element;

					if (format != null)
					{
						_currentStart = _currentEnd = _currentRow;
						_currentFormat = format;
						return true;
					}
				}
			}

			// set format to the column block
			_currentFormat = _columnBlock.CellFormat;
			_currentStart = _currentRow;

			// update current row
			if (_rowEnumerator != null && _currentRow == _rowEnumerator.Current.Index)
				if (!_rowEnumerator.MoveNext())
					_rowEnumerator = null;

			// The run ends just before the next row that may carry its own format, or at _lastRow
			// if no such row remains. For example, with rows 5 and 9 present and _currentRow 6,
			// the run is 6 to 8.
			_currentEnd = _rowEnumerator != null ? _rowEnumerator.Current.Index - 1 : _lastRow;
			return true;
		}
		#endregion // MoveNext

		#endregion // Public Methods
		#endregion // Methods
	}

}
