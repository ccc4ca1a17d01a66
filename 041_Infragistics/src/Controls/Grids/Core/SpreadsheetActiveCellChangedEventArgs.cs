/*
 * Event data for an active cell change: the previous and new active cell, both fixed at
 * construction. Through IWidgetInternalObject it also exposes a wrapper built around this
 * instance.
 */
using System;

using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Grids.Core
{ 
    /// <summary>
    /// Event arguments for the <see cref="IXamSpreadsheetControl.ActiveCellChanged"/> event.
    /// </summary>
    [WpfWidget]
    [WFWidget]
    [TSWidget]
    [DontObfuscate]
    [JsonAPIIgnore]
    internal class SpreadsheetActiveCellChangedEventArgs : EventArgs, IWidgetInternalObject
    {
        /// <summary>
        /// When this stays null, each read of IWidgetInternalObject.ExternalObject builds a new
        /// wrapper and does not store it, so repeated reads return different objects.
        /// </summary>
        internal Infragistics.Win.UltraWinSpreadsheet.SpreadsheetActiveCellChangedEventArgs ExternalObject;
        internal virtual Infragistics.Win.UltraWinSpreadsheet.SpreadsheetActiveCellChangedEventArgs CreateExternalObject()
        {
            return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetActiveCellChangedEventArgs( this);
        }

        object IWidgetInternalObject.ExternalObject
        {
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }

        #region Member Variables

        private readonly SpreadsheetCell _oldValue;
        private readonly SpreadsheetCell _newValue;

        #endregion // Member Variables

        #region Constructor

        /// <summary>
        /// The cells are stored as given, and the read-only fields keep them fixed for the event's
        /// lifetime.
        /// </summary>
        internal SpreadsheetActiveCellChangedEventArgs(SpreadsheetCell oldValue, SpreadsheetCell newValue)
        {
            _oldValue = oldValue;
            _newValue = newValue;
        }

        #endregion // Constructor

        #region Properties

        /// <summary>
        /// Gets the new active cell.
        /// </summary>
        public SpreadsheetCell NewValue { get { return _newValue; } }

        /// <summary>
        /// Gets the old active cell.
        /// </summary>
        public SpreadsheetCell OldValue { get { return _oldValue; } }        

        #endregion // Properties
    } 
}
