namespace Infragistics.Controls.Grids.Core
{
	using System;
	using Infragistics.Portable.Runtime;

	/// <summary>
	/// Provides data for the UserPromptDisplaying event, which occurs before a user prompt is displayed in the spreadsheet.
	/// </summary>
	[WpfWidget]
	[WFWidget]
	[TSWidget]
    [DontObfuscate]
	[JsonAPIIgnore]
	internal class SpreadsheetUserPromptDisplayingEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetInternalObject
	{
		#region Portable

		internal Infragistics.Win.UltraWinSpreadsheet.SpreadsheetUserPromptDisplayingEventArgs ExternalObject;

        /// <summary>
        /// Creates an external object.
        /// </summary>
        /// <returns>The external object.</returns>
        internal virtual Infragistics.Win.UltraWinSpreadsheet.SpreadsheetUserPromptDisplayingEventArgs CreateExternalObject()
		{
			return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetUserPromptDisplayingEventArgs( this );
		}

		object Infragistics.Portable.Runtime.IWidgetInternalObject.ExternalObject
		{
			get { return this.ExternalObject ?? this.CreateExternalObject(); }
		}

		#endregion //Portable

		#region Member Variables

		private SpreadsheetUserPromptInfo _promptInfo;

		#endregion //Member Variables

		#region Constructor

		/// <summary>
		/// Every property below delegates to the prompt info, so setters write straight through to
		/// the object the caller holds.
		/// </summary>
		internal SpreadsheetUserPromptDisplayingEventArgs( SpreadsheetUserPromptInfo promptInfo )
		{
			CoreUtilities.ValidateNotNull( promptInfo );
			_promptInfo = promptInfo;
		}

		#endregion //Constructor

		#region Public Methods

		/// <summary>
		/// Gets the value indicating whether this prompt allow be canceled.
		/// </summary>
		public bool CanCancel
		{
			get { return _promptInfo.AllowCancel; }
		}

		/// <summary>
		/// Indicates whether the changes should be canceled. Can only be set to true if <see cref="SpreadsheetUserPromptDisplayingEventArgs.CanCancel"/> is true.
		/// </summary>
		public bool Cancel
		{
			get { return _promptInfo.Cancel; }
			// This setter does not check CanCancel, so any limit on cancelling depends on how the
			// prompt info handles the value.
			set { _promptInfo.Cancel = value; }
		}

		/// <summary>
		/// Gets the caption to use for this prompt.
		/// </summary>
		public string Caption
		{
			get { return _promptInfo.Caption; }
			set { _promptInfo.Caption = value; }
		}

		/// <summary>
		/// Gets the value indicating whether the <see cref="SpreadsheetUserPromptDisplayingEventArgs.Message"/> should be displayed.
		/// </summary>
		public bool DisplayMessage
		{
			get { return _promptInfo.DisplayMessage; }
			// Message and DisplayMessage are both writable, so a handler can change or hide the
			// text before the prompt is shown.
			set { _promptInfo.DisplayMessage = value; }
		}

		/// <summary>
		/// Gets the exception with which this prompt is associated. Will be null if the prompt isn't associated with an exception.
		/// </summary>
		public Exception Exception
		{
			get { return _promptInfo.Exception; }
		}

		/// <summary>
		/// Gets the message that will be displayed in the common message area if <see cref="SpreadsheetUserPromptDisplayingEventArgs.DisplayMessage"/> is true.
		/// </summary>
		public string Message
		{
			get { return _promptInfo.Message; }
			set { _promptInfo.Message = value; }
		}

		/// <summary>
		/// Gets the action that triggered the display of this user prompt.
		/// </summary>
		public SpreadsheetUserPromptTrigger Trigger
		{
			get { return _promptInfo.Trigger; }
		}

		#endregion //Public Methods
	}
}
