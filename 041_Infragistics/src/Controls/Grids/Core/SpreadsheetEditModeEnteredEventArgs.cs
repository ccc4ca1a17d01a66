/*
 * Carries the address of a cell that has entered edit mode to event handlers. When the widget
 * layer asks for its external object, it wraps itself in the matching Win.UltraWinSpreadsheet
 * event args.
 */
namespace Infragistics.Controls.Grids.Core
{
	#region Using directives
	using System;
	using Infragistics.Portable.Runtime;
	#endregion // Using directives.

	#region SpreadsheetEditModeEnteredEventArgs

	/// <summary>
	/// Provides information about events relating to when the <see cref="Worksheet"/> cell enters 
	/// edit mode.
	/// </summary>
	[DontObfuscate]
	[WpfWidget]
	[WFWidget]
	[TSWidget]
	[JsonAPIIgnore]
	internal class SpreadsheetEditModeEnteredEventArgs : EventArgs, IWidgetInternalObject
	{
		#region Members

		/// <summary>
		/// SpreadsheetCell is a struct, so this field holds its own copy of the cell. Nothing in
		/// this class changes it after construction.
		/// </summary>
		private SpreadsheetCell _cell;

		#region External Object

		internal Win.UltraWinSpreadsheet.SpreadsheetEditModeEnteredEventArgs ExternalObject;

		internal virtual Win.UltraWinSpreadsheet.SpreadsheetEditModeEnteredEventArgs CreateExternalObject()
		{
			return new Win.UltraWinSpreadsheet.SpreadsheetEditModeEnteredEventArgs(this);
		}

		/// <summary>
		/// If ExternalObject has not been assigned, each read builds a new wrapper and does not
		/// store it back in the field, so two reads can return different objects.
		/// </summary>
		object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


		#endregion External Object

		#endregion // Members

		#region Constructor
		internal SpreadsheetEditModeEnteredEventArgs(SpreadsheetCell cell)
		{
			_cell = cell;
		}
		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// Returns the cell that entered edit mode.
		/// </summary>
		public SpreadsheetCell Cell
		{
			get { return _cell; }
		}

		#endregion // Public Properties
	}
	#endregion // SpreadsheetEditModeEnteredEventArgs
}
