/*
 * Wraps the grid core's edit-mode-exited arguments for the WinForms spreadsheet and exposes the
 * cell that left edit mode. The constructor links the internal object and this wrapper in both
 * directions. Cell is built from the internal arguments each time it is read.
 */
using System;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the EditModeExited events.
    /// </summary>
    public class SpreadsheetEditModeExitedEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitedEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// The class has no settable state, so the method body is empty.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        /// <summary>
        /// The internal arguments are required; passing null throws NullReferenceException on the
        /// following line.
        /// </summary>
        internal SpreadsheetEditModeExitedEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitedEventArgs impl)
        {
            this._implementation = impl;
            // The internal arguments keep a reference back to this wrapper.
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
            // Every read constructs a new SpreadsheetCell, so repeated reads do not return the
            // same instance.
            get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this.Implementation.Cell); }
        }
        #endregion //Cell
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitedEventArgs Implementation
        {
            get { return this._implementation; }
        }
        #endregion //Implementation
        #region IWidgetExternalObject.InternalObject
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            // Returns the same object as the Implementation property.
            get { return this.Implementation; }
        }
        #endregion //IWidgetExternalObject.InternalObject
        #endregion //Properties
    }
}
