namespace Infragistics.Controls.Grids.Core
{
	#region Using directives

	using System;
	using Infragistics.Portable.Runtime;

	#endregion // Using directives.

	#region SpreadsheetCommandExecutedEventArgs

	/// <summary>
	/// Provides information about an action the user performed.
	/// </summary>
	/// <seealso cref="SpreadsheetCommandType"/>
	[DontObfuscate]
	[WpfWidget]
	[WFWidget("SpreadsheetPerformedActionEventArgs")]
	[TSWidget("SpreadsheetActionExecutedEventArgs")]
	[JsonAPIIgnore]
	internal class SpreadsheetCommandExecutedEventArgs : EventArgs, IWidgetInternalObject
	{
		#region Members

		/// <summary>
		/// The command, parameter and source are fixed at construction; the parameter and source
		/// may be null.
		/// </summary>
		private readonly SpreadsheetCommandType _command;
		private readonly object _commandParameter;
		private readonly object _sourceElement;

		#region External Object

		internal Win.UltraWinSpreadsheet.SpreadsheetPerformedActionEventArgs ExternalObject;

		/// <summary>
		/// The external type uses the "PerformedAction" name, matching the WFWidget attribute on
		/// the class.
		/// </summary>
		internal virtual Win.UltraWinSpreadsheet.SpreadsheetPerformedActionEventArgs CreateExternalObject()
		{
			return new Win.UltraWinSpreadsheet.SpreadsheetPerformedActionEventArgs(this);
		}

		/// <summary>
		/// A stored ExternalObject is returned as is; otherwise each read builds a new wrapper.
		/// </summary>
		object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


		#endregion External Object

		#endregion // Members

		#region Constructor

		/// <summary>
		/// No argument is validated; the parameter and source are stored as given, including null.
		/// </summary>
		internal SpreadsheetCommandExecutedEventArgs(SpreadsheetCommandType command, object commandParameter, object sourceElement)
		{
			_command = command;
			_commandParameter = commandParameter;
			_sourceElement = sourceElement;
		}

		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// Returns a <see cref="SpreadsheetCommandType"/> enumeration that identifies the action.
		/// </summary>
		public SpreadsheetCommandType Command
		{
			get { return _command; }
		}

		/// <summary>
		/// Returns an <see cref="Object"/> that represents the parameter to the action.
		/// </summary>
		public object CommandParameter
		{
			get { return _commandParameter; }
		}

		/// <summary>
		/// Returns an <see cref="Object"/> that represents the element of the user interface on which the action was performed.
		/// </summary>
		[SuppressWidgetMember]
		public object SourceElement
		{
			get { return _sourceElement; }
		}

		#endregion // Public Properties
	}
	#endregion // SpreadsheetCommandExecutedEventArgs
}
