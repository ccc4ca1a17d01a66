/*
 * Wraps the grid core's edit-mode-entering arguments as a cancelable event for the WinForms
 * spreadsheet. Cancel is held in this class's own CancelEventArgs base and is not forwarded to the
 * internal arguments. The two copy methods move it across: CopyFrom pulls the internal value into
 * the wrapper, and CopyTo pushes the wrapper's value back. Cell is read live through
 * Implementation.
 */
using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the EditModeEntering events.
    /// </summary>
    public class SpreadsheetEditModeEnteringEventArgs : System.ComponentModel.CancelEventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// Leaves Cancel as it is; the method resets nothing.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        internal SpreadsheetEditModeEnteringEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs impl)
        {
            this._implementation = impl;
            // Links the internal arguments back to this wrapper.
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
            // Returns a fresh SpreadsheetCell wrapper on each read.
            get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this.Implementation.Cell); }
        }
        #endregion //Cell
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs Implementation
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
        #endregion //Properties
        #region Copy to/from wrapper methods
        internal void CopyFromInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs other)
        {
            // Overwrites the wrapper's Cancel with the internal value, so a value a handler set
            // earlier on this wrapper is lost if this runs afterward.
            base.Cancel = other.Cancel;
        }
        internal void CopyToInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs other)
        {
            // Writes the wrapper's Cancel into the internal arguments. Without this call, a
            // handler that sets Cancel on the wrapper leaves the internal arguments unchanged.
            other.Cancel = base.Cancel;
        }
        #endregion //Copy to/from wrapper methods
    }
}
