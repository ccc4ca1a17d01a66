namespace Infragistics.Controls.Grids.Core
{
	#region Using directives
	using System;
	using Infragistics.Portable.Runtime;
	#endregion // Using directives.

	#region SpreadsheetEditModeEnteringEventArgs

	/// <summary>
	/// Provides information about events relating to when the <see cref="Worksheet"/> cell is about to 
	/// enter edit mode.
	/// </summary>
	[DontObfuscate]
	[WpfWidget]
	[WFWidget]
	[TSWidget]
	[JsonAPIIgnore]
	internal class SpreadsheetEditModeEnteringEventArgs : System.ComponentModel.CancelEventArgs, IWidgetInternalObject
	{
		#region Members

		/// <summary>
		/// The cell is stored by value; a handler can veto entering edit mode by setting Cancel.
		/// </summary>
		private SpreadsheetCell _cell;

		#region External Object

		internal Win.UltraWinSpreadsheet.SpreadsheetEditModeEnteringEventArgs ExternalObject;

		/// <summary>
		/// A new wrapper is created on every call unless the caller keeps it in ExternalObject.
		/// </summary>
		internal virtual Win.UltraWinSpreadsheet.SpreadsheetEditModeEnteringEventArgs CreateExternalObject()
		{
			return new Win.UltraWinSpreadsheet.SpreadsheetEditModeEnteringEventArgs(this);
		}

		object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


		#endregion External Object

		#endregion // Members

		#region Constructor
		internal SpreadsheetEditModeEnteringEventArgs(SpreadsheetCell cell)
		{
			_cell = cell;

		}
		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// Returns the cell that is about to enter edit mode.
		/// </summary>
		public SpreadsheetCell Cell
		{
			get { return _cell; }
		}

		#endregion // Public Properties
	}
	#endregion // SpreadsheetEditModeEnteringEventArgs
}
