namespace Infragistics.Controls.Grids.Core
{
	using System;
	using Infragistics.Documents.Excel;
	using Infragistics.Portable.Runtime;

    /// <summary>
    /// Provides information about an event related to a change in the active table.
    /// </summary>
    [DontObfuscate]
    [WpfWidget]
    [WFWidget]
    [TSWidget]
    [JsonAPIIgnore]
    internal class SpreadsheetActiveTableChangedEventArgs : EventArgs, IWidgetInternalObject
    {
        #region Members

        /// <summary>
        /// Both tables are fixed at construction; either may be null, because the constructor does
        /// not check them.
        /// </summary>
        private readonly WorksheetTable _oldValue;
        private readonly WorksheetTable _newValue;

        #region External Object

        internal Win.UltraWinSpreadsheet.SpreadsheetActiveTableChangedEventArgs ExternalObject;

        /// <summary>
        /// A new wrapper is created on every call unless the caller keeps it in ExternalObject.
        /// </summary>
        internal virtual Win.UltraWinSpreadsheet.SpreadsheetActiveTableChangedEventArgs CreateExternalObject()
        {
            return new Win.UltraWinSpreadsheet.SpreadsheetActiveTableChangedEventArgs(this);
        }

        /// <summary>
        /// A stored ExternalObject is returned as is; otherwise each read builds a new wrapper.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


        #endregion External Object

        #endregion // Members

        #region Constructor

        internal SpreadsheetActiveTableChangedEventArgs(WorksheetTable oldValue, WorksheetTable newValue)
        {
            _oldValue = oldValue;
            _newValue = newValue;
        }

        #endregion // Constructor

        #region Public Properties

        /// <summary>
        /// Returns the new value of the active table.
        /// </summary>
        public WorksheetTable NewValue { get { return _newValue; } }

        /// <summary>
        /// Returns the previous value of the active table.
        /// </summary>
        public WorksheetTable OldValue { get { return _oldValue; } }

        #endregion // Public Properties
    }
}
