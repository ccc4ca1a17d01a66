/*
 * Holds the address of the cell that has left edit mode, for handlers of the matching event. It
 * can also be handed out as its Win.UltraWinSpreadsheet counterpart through IWidgetInternalObject.
 */
namespace Infragistics.Controls.Grids.Core
{
	#region Using directives
	using System;
	using Infragistics.Portable.Runtime;
	#endregion // Using directives.

	#region SpreadsheetEditModeExitedEventArgs

	/// <summary>
	/// Provides information about events relating to when the <see cref="Worksheet"/> cell exits 
	/// edit mode.
	/// </summary>
	[DontObfuscate]
	[WpfWidget]
	[WFWidget]
	[TSWidget]
	[JsonAPIIgnore]
	internal class SpreadsheetEditModeExitedEventArgs : EventArgs, IWidgetInternalObject
	{
		#region Members

		private SpreadsheetCell _cell;

		#region External Object

		internal Win.UltraWinSpreadsheet.SpreadsheetEditModeExitedEventArgs ExternalObject;

		/// <summary>
		/// Virtual so a derived class can supply its own wrapper. The explicit ExternalObject
		/// getter calls it only when the ExternalObject field is null.
		/// </summary>
		internal virtual Win.UltraWinSpreadsheet.SpreadsheetEditModeExitedEventArgs CreateExternalObject()
		{
			return new Win.UltraWinSpreadsheet.SpreadsheetEditModeExitedEventArgs(this);
		}

		/// <summary>
		/// The field takes precedence once it is set. Otherwise a new wrapper is made on every read
		/// and the field stays null.
		/// </summary>
		object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


		#endregion External Object

		#endregion // Members

		#region Constructor
		internal SpreadsheetEditModeExitedEventArgs(SpreadsheetCell cell)
		{
			_cell = cell;
		}
		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// Returns the cell that exited edit mode.
		/// </summary>
		public SpreadsheetCell Cell
		{
			get { return _cell; }
		}

		#endregion // Public Properties
	}
	#endregion // SpreadsheetEditModeExitedEventArgs
}
