namespace Infragistics.Controls.Grids.Core
{
	using System;

	/// <summary>
	/// Provides hit test results for a specified point over <see cref="Worksheet"/> cell.
	/// </summary>
	internal class SpreadsheetCellHitTestResult : SpreadsheetHitTestResult
	{
		#region Members

		/// <summary>
		/// The pane is required and the cell is a value, so neither property of the result is ever
		/// null.
		/// </summary>
		private readonly SpreadsheetCell _cell;
		private readonly SpreadsheetPane _pane;

		#endregion // Members

		#region External Object

		/// <summary>
		/// A new wrapper is returned on every call, of the cell-specific subtype.
		/// </summary>
		internal override Win.UltraWinSpreadsheet.SpreadsheetHitTestResult CreateExternalObject()
		{
			return new Win.UltraWinSpreadsheet.SpreadsheetCellHitTestResult(this);
		}

		#endregion External Object

		#region Constructor

		internal SpreadsheetCellHitTestResult(SpreadsheetCell cell, SpreadsheetPane pane)
		{
			// The pane is validated before anything is stored, so a null pane fails construction
			// instead of producing a partial result.
			Infragistics.CoreUtilities.ValidateNotNull( pane, "pane" );

			_cell = cell;
			_pane = pane;
		}

		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// Returns the address of the <see cref="Worksheet"/> cell.
		/// </summary>
		public SpreadsheetCell Cell
		{
			get { return _cell; }
		}

		/// <summary>
		/// Returns the pane containing the <see cref="Worksheet"/> cell.
		/// </summary>
		public SpreadsheetPane Pane
		{
			get { return _pane; }
		}

		#endregion // Public Properties
	}
}
