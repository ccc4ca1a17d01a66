/*
 * Wraps the grid core's selection-changed arguments for the WinForms spreadsheet and exposes the
 * pane whose selection changed. Unlike the cell wrappers in the other event classes, Pane is not
 * newly constructed here. It is looked up through WidgetUtilities.ToExternalObject. The
 * constructor links the internal object and this wrapper to each other.
 */
using System;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the SelectionChanged events.
    /// </summary>
    public class SpreadsheetSelectionChangedEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetSelectionChangedEventArgs _implementation;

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
        /// impl is dereferenced immediately, so null throws here.
        /// </summary>
        internal SpreadsheetSelectionChangedEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetSelectionChangedEventArgs impl)
        {
            this._implementation = impl;
            // Gives the internal arguments a reference back to this wrapper.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetSelectionChangedEventArgs Implementation
        {
            get { return this._implementation; }
        }
        #endregion //Implementation
        #region IWidgetExternalObject.InternalObject
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            // Returns the same object as Implementation.
            get { return this.Implementation; }
        }
        #endregion //IWidgetExternalObject.InternalObject
        #region Pane
        public Infragistics.Win.UltraWinSpreadsheet.SpreadsheetPane Pane
        {
            // Asks WidgetUtilities for the external object matching the internal pane, then casts
            // it. A null result stays null, while a non-null object that is not a SpreadsheetPane
            // throws InvalidCastException.
            get { return (Infragistics.Win.UltraWinSpreadsheet.SpreadsheetPane)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.Pane); }
        }
        #endregion 

        #endregion //Properties
    }
}
