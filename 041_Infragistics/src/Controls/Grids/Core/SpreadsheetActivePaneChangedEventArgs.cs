namespace Infragistics.Controls.Grids.Core
{
	#region Using directives

	using System;
	using Infragistics.Portable.Runtime;

    #endregion // Using directives.

    #region SpreadsheetActivePaneChangedEventArgs class

    /// <summary>
    /// Provides information about an event related to the <see cref="SpreadsheetPane"/>
    /// that represents the pane that is displayed when the worksheet has focus.
    /// </summary>
    [DontObfuscate]
    [WpfWidget]
    [WFWidget]
    [TSWidget]
    [JsonAPIIgnore]
    internal class SpreadsheetActivePaneChangedEventArgs : EventArgs, IWidgetInternalObject
    {
        #region Members

        /// <summary>
        /// Both values are captured once at construction and are read-only, so handlers see a fixed
        /// snapshot of the change even if the active pane changes again while they run.
        /// </summary>
        private readonly SpreadsheetPane _oldValue;
        private readonly SpreadsheetPane _newValue;

        #region External Object

        internal Win.UltraWinSpreadsheet.SpreadsheetActivePaneChangedEventArgs ExternalObject;

        /// <summary>
        /// A new wrapper is built on each call; nothing here caches it, so it is reused only when a
        /// caller stores it in ExternalObject.
        /// </summary>
        internal virtual Win.UltraWinSpreadsheet.SpreadsheetActivePaneChangedEventArgs CreateExternalObject()
        {
            return new Win.UltraWinSpreadsheet.SpreadsheetActivePaneChangedEventArgs(this);
        }

        /// <summary>
        /// ExternalObject takes precedence when set; otherwise each access builds a fresh wrapper,
        /// so two reads may return different instances.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


        #endregion External Object

        #endregion // Members

        #region Constructor

        /// <summary>
        /// Neither pane is checked for null, so either value may be null when there was no previous
        /// or no new active pane.
        /// </summary>
        internal SpreadsheetActivePaneChangedEventArgs(SpreadsheetPane oldValue, SpreadsheetPane newValue)
        {
            _oldValue = oldValue;
            _newValue = newValue;
        }

        #endregion // Constructor

        #region Public Properties

        /// <summary>
        /// Returns the new value of the active pane.
        /// </summary>
        public SpreadsheetPane NewValue { get { return _newValue; } }

        /// <summary>
        /// Returns the previous value of the active pane.
        /// </summary>
        public SpreadsheetPane OldValue { get { return _oldValue; } }

        #endregion // Public Properties

    }

    #endregion // SpreadsheetActivePaneChangedEventArgs class
}
