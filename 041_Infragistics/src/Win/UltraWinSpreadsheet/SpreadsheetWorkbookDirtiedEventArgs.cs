/*
 * Wraps the grid core's workbook-dirtied arguments for the WinForms spreadsheet. The class carries
 * no data beyond the link between the internal object and this wrapper. It can be created around
 * existing internal arguments, or it can create its own internal arguments through the
 * parameterless constructor.
 */
using System;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;


namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the WorkbookDirtied events.
    /// </summary>
    public class SpreadsheetWorkbookDirtiedEventArgs : System.EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetWorkbookDirtiedEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// The class has no settable state, so the body is empty.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        /// <summary>
        /// Creates fresh internal arguments and chains to the other constructor, so the back-link
        /// to this wrapper is still set.
        /// </summary>
        internal SpreadsheetWorkbookDirtiedEventArgs() : this(new Infragistics.Controls.Grids.Core.SpreadsheetWorkbookDirtiedEventArgs())
        {
   
        }

        internal SpreadsheetWorkbookDirtiedEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetWorkbookDirtiedEventArgs impl)
        {
            this._implementation = impl;
            // Lets the internal arguments refer back to this wrapper.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetWorkbookDirtiedEventArgs Implementation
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
        #endregion

    }
}
