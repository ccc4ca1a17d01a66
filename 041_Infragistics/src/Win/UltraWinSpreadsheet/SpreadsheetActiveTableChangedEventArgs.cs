using System;
using Infragistics.Win.UltraWinSpreadsheet;
using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Grids.Core;
namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the ActiveTableChanged events.
    /// </summary>
    public class SpreadsheetActiveTableChangedEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetActiveTableChangedEventArgs _implementation;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="impl"></param>
        internal SpreadsheetActiveTableChangedEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetActiveTableChangedEventArgs impl)
        {
            this._implementation = impl;
            // This registers the wrapper as the internal args' ExternalObject, so the internal
            // object can be mapped back to this wrapper.
            this._implementation.ExternalObject = this;
        }

        #endregion //Constructors

        #region Properties
        
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetActiveTableChangedEventArgs Implementation
        {
            get { return this._implementation; }
        }
        #endregion //Implementation

        #region IWidgetExternalObject.InternalObject
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }
        #endregion //IWidgetExternalObject.InternalObject

        #region NewValue

        /// <summary>
        /// Gets an instance of <see cref="WorksheetTable"/> that represents the value of the <see cref="UltraWinSpreadsheet.UltraSpreadsheet.ActiveTable"/> property after the change was made.
        /// </summary>
        public Infragistics.Documents.Excel.WorksheetTable NewValue
        {
            // The value is returned as is. WorksheetTable is a document-model type, so no external
            // wrapper is looked up.
            get { return Implementation.NewValue; }
        }

        #endregion NewValue

        #region OldValue

        /// <summary>
        /// Gets an instance of <see cref="WorksheetTable"/> that represents the value of the <see cref="UltraWinSpreadsheet.UltraSpreadsheet.ActiveTable"/> property before the change was made.
        /// </summary>
        public Infragistics.Documents.Excel.WorksheetTable OldValue
        {
            // The table that was active before the change comes straight from the internal args
            // with no conversion.
            get { return Implementation.OldValue; }
        }

        #endregion OldValue
        #endregion Properties
    }
}
