namespace Infragistics.Controls.Grids.Core
{
	using System;
	using Infragistics.Documents.Excel;
	using Infragistics.Portable.Runtime;

    /// <summary>
    /// Provides information about an event related to a change in the active worksheet.
    /// </summary>
    [DontObfuscate]
    [WpfWidget]
    [WFWidget]
    [TSWidget]
    [JsonAPIIgnore]
    internal class SpreadsheetActiveWorksheetChangedEventArgs : EventArgs, IWidgetInternalObject
    {
        #region Members

        /// <summary>
        /// Both worksheets are fixed at construction; the constructor accepts null for either of
        /// them.
        /// </summary>
        private readonly Worksheet _oldValue;
        private readonly Worksheet _newValue;

        #region External Object

        internal Win.UltraWinSpreadsheet.SpreadsheetActiveWorksheetChangedEventArgs ExternalObject;

        /// <summary>
        /// A new wrapper is created on every call unless the caller keeps it in ExternalObject.
        /// </summary>
        internal virtual Win.UltraWinSpreadsheet.SpreadsheetActiveWorksheetChangedEventArgs CreateExternalObject()
        {
            return new Win.UltraWinSpreadsheet.SpreadsheetActiveWorksheetChangedEventArgs(this);
        }

        /// <summary>
        /// A stored ExternalObject is returned as is; otherwise each read builds a new wrapper.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


        #endregion External Object

        #endregion // Members

        #region Constructor

        internal SpreadsheetActiveWorksheetChangedEventArgs(Worksheet oldValue, Worksheet newValue)
        {
            _oldValue = oldValue;
            _newValue = newValue;
        }

        #endregion // Constructor

        #region Public Properties

        /// <summary>
        /// Returns the new value of the active worksheet.
        /// </summary>
        public Worksheet NewValue { get { return _newValue; } }

        /// <summary>
        /// Returns the previous value of the active worksheet.
        /// </summary>
        public Worksheet OldValue { get { return _oldValue; } }

        #endregion // Public Properties
    }
}
