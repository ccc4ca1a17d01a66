/*
 * Wraps the grid core's edit-mode-entered arguments for the WinForms spreadsheet and exposes the
 * cell that went into edit mode. Construction links the internal object and this wrapper to each
 * other. Data is read live through Implementation rather than copied at construction.
 */
using System;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the EditModeEntered events.
    /// </summary>
    public class SpreadsheetEditModeEnteredEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteredEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// The class has no settable state, so there is nothing to reset.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        /// <summary>
        /// impl is dereferenced at once, so a null argument throws NullReferenceException here.
        /// </summary>
        internal SpreadsheetEditModeEnteredEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteredEventArgs impl)
        {
            this._implementation = impl;
            // Stores a reference back to this wrapper on the internal arguments.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Cell
        /// <summary>
        /// Returns the spreadsheet cell.
        /// </summary>
        public Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell Cell
        {
            // Creates a new SpreadsheetCell wrapper around the internal cell on every read.
            get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this.Implementation.Cell); }
        }
        #endregion //Cell
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteredEventArgs Implementation
        {
            get { return this._implementation; }
        }
        #endregion //Implementation
        #region IWidgetExternalObject.InternalObject
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            // Explicit interface member that returns the same object as Implementation.
            get { return this.Implementation; }
        }
        #endregion //IWidgetExternalObject.InternalObject
        #endregion //Properties
    }
}
