/*
 * Wraps the grid core's active-cell-changed arguments for the WinForms spreadsheet control and
 * exposes the old and new active cells as SpreadsheetCell wrappers. The constructor stores the
 * internal object and points its ExternalObject back at this wrapper, so each side can reach the
 * other. Implementation and the explicit InternalObject member both return that stored object.
 */
using System;


namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the ActiveCellChanged events.
    /// </summary>
    public class SpreadsheetActiveCellChangedEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetActiveCellChangedEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// Empty because the class holds no settable state of its own; the attribute hides it from
        /// editor completion.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        /// <summary>
        /// impl must not be null, because the next lines dereference it and would throw
        /// NullReferenceException.
        /// </summary>
        internal SpreadsheetActiveCellChangedEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetActiveCellChangedEventArgs impl)
        {
            this._implementation = impl;
            // Gives the internal arguments a reference back to this wrapper, so the two objects
            // point at each other.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetActiveCellChangedEventArgs Implementation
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
        public Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell NewValue
        {
            // Builds a new SpreadsheetCell on every read, so two reads return distinct wrapper
            // objects; compare the cells they describe, not the references.
            get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this.Implementation.NewValue); }
        }
        #endregion //NewValue
        #region OldValue
        public Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell OldValue
        {
            // Works like NewValue, but for the cell that was active before the change.
            get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this.Implementation.OldValue); }
        }
        #endregion //OldValue
        #endregion //Properties
    }
}
