namespace Infragistics.Controls.Grids.Core
{
	#region Using directives
	using System;
	using Infragistics.Portable.Runtime;
	#endregion // Using directives.

	#region SpreadsheetEditModeExitingEventArgs

	/// <summary>
	/// Provides information about events relating to when the <see cref="Worksheet"/> cell is about to 
	/// exit edit mode.
	/// </summary>
	[DontObfuscate]
	[WpfWidget]
	[WFWidget]
	[TSWidget]
	[JsonAPIIgnore]
	internal class SpreadsheetEditModeExitingEventArgs : System.ComponentModel.CancelEventArgs, IWidgetInternalObject
	{
		#region Members

		private SpreadsheetCell _cell;
		/// <summary>
		/// Cancel is inherited and can always be set; CanCancel only reports the flag that was
		/// passed in, and nothing here enforces it.
		/// </summary>
		private bool _canCancel;
		private bool _acceptChanges;
		/// <summary>
		/// The editor text is a read-only snapshot; handlers can change AcceptChanges but not the
		/// text.
		/// </summary>
		private string _editText;

		#region External Object

		internal Win.UltraWinSpreadsheet.SpreadsheetEditModeExitingEventArgs ExternalObject;

		/// <summary>
		/// A new wrapper is created on every call unless the caller keeps it in ExternalObject.
		/// </summary>
		internal virtual Win.UltraWinSpreadsheet.SpreadsheetEditModeExitingEventArgs CreateExternalObject()
		{
			return new Win.UltraWinSpreadsheet.SpreadsheetEditModeExitingEventArgs(this);
		}

		object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


		#endregion External Object

		#endregion // Members

		#region Constructor
		/// <summary>
		/// The argument order here is acceptChanges before canCancel, which differs from the field
		/// order; swapping the two booleans compiles silently.
		/// </summary>
		internal SpreadsheetEditModeExitingEventArgs(SpreadsheetCell cell, bool acceptChanges, bool canCancel, string editText)
		{
			_cell = cell;
			_canCancel = canCancel;
			_acceptChanges = acceptChanges;
			_editText = editText;
		}
		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// Returns or sets a value indicating whether the changes made while in edit mode should be accepted.
		/// </summary>
		public bool AcceptChanges
		{
			get { return _acceptChanges; }
			// This is the only writable field of the event, so a handler can turn a commit into a
			// discard or the reverse.
			set { _acceptChanges = value; }
		}

		/// <summary>
		/// Returns the value indicating whether or not the user can cancel the exiting of edit mode.
		/// </summary>
		public bool CanCancel
		{
			get { return _canCancel; }
		}
		/// <summary>
		/// Returns the cell whose content may have changed.
		/// </summary>
		public SpreadsheetCell Cell
		{
			get { return _cell; }
		}

		/// <summary>
		/// Gets the text in the cells editor.
		/// </summary>
		public string EditText
		{
			get { return _editText; }
		}

		#endregion // Public Properties
	}
	#endregion // SpreadsheetEditModeExitingEventArgs
}
