namespace Infragistics.Controls.Grids.Core
{
	using System;
	using Infragistics.Portable.Runtime;

	/// <summary>
	/// Provides data for the SelectionChanged event, which occurs when the selection changes in the spreadsheet.
	/// </summary>
	[WpfWidget]
	[WFWidget]
	[TSWidget]
    [DontObfuscate]
	[JsonAPIIgnore]
	internal class SpreadsheetSelectionChangedEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetInternalObject
	{
		#region Portable

		/// <summary>
		/// Wrapper created lazily on first access. Because the result is not stored in
		/// ExternalObject, each access while the field is null builds a new wrapper.
		/// </summary>
		internal Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelectionChangedEventArgs ExternalObject;

        /// <summary>
        /// Creates an external object.
        /// </summary>
        /// <returns>The external object.</returns>
        internal virtual Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelectionChangedEventArgs CreateExternalObject()
		{
			return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelectionChangedEventArgs( this );
		}

		object Infragistics.Portable.Runtime.IWidgetInternalObject.ExternalObject
		{
			get { return this.ExternalObject ?? this.CreateExternalObject(); }
		}

		#endregion //Portable

		#region Member Variables

		private SpreadsheetPane _pane;

		#endregion //Member Variables

		#region Constructor

		/// <summary>
		/// The pane is stored as given, with no null check.
		/// </summary>
		internal SpreadsheetSelectionChangedEventArgs( SpreadsheetPane pane )
		{
			_pane = pane;
		}

		#endregion //Constructor

		#region Public Methods

		/// <summary>
		/// Gets the <see cref="SpreadsheetPane"/> whose selection changed.
		/// </summary>
		public SpreadsheetPane Pane
		{
			get { return _pane; }
		}

		#endregion //Public Methods
	}
}
