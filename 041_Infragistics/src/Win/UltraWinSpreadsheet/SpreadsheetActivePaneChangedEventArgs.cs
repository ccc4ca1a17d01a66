using System;
using Infragistics.Win.UltraWinSpreadsheet;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Grids.Core;
namespace Infragistics.Win.UltraWinSpreadsheet
{
    #region SpreadsheetActivePaneChangedEventArgs

    /// <summary>
    /// Event argument class for the ActivePaneChanged events.
    /// </summary>
    public class SpreadsheetActivePaneChangedEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetActivePaneChangedEventArgs _implementation;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="impl"></param>
        internal SpreadsheetActivePaneChangedEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetActivePaneChangedEventArgs impl)
        {
            this._implementation = impl;
            // This back-links the internal args to this wrapper so the internal object can be
            // translated back to the public one.
            this._implementation.ExternalObject = this;
        }

        #endregion //Constructors
        #region Methods
        #region Reset

		/// <summary>
		/// Resets serializable properties to their default values.
		/// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods

        #region Properties
        
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetActivePaneChangedEventArgs Implementation
        {
            get { return this._implementation; }
        }
        #endregion //Implementation

        #region IWidgetExternalObject.InternalObject
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            // This exposes the internal args through IWidgetExternalObject, which completes the
            // two-way link set in the constructor.
            get { return this.Implementation; }
        }
        #endregion //IWidgetExternalObject.InternalObject

        #region NewValue

        /// <summary>
        /// Gets an instance of <see cref="SpreadsheetPane"/> that represents the value of the <see cref="UltraWinSpreadsheet.UltraSpreadsheet.ActivePane"/> property after the change was made.
        /// </summary>
        public SpreadsheetPane NewValue
        {
            // The internal pane is mapped to its public wrapper through ToExternalObject and then
            // cast. The cast throws InvalidCastException if the mapped object is not a
            // SpreadsheetPane.
            get { return (SpreadsheetPane)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.NewValue); }
        }

        #endregion NewValue

        #region OldValue

        /// <summary>
        /// Gets an instance of <see cref="SpreadsheetPane"/> that represents the value of the <see cref="UltraWinSpreadsheet.UltraSpreadsheet.ActivePane"/> property before the change was made.
        /// </summary>
        public SpreadsheetPane OldValue
        {
            // The mapping and cast are the same as for NewValue and apply to the pane that was
            // active before the change.
            get { return (SpreadsheetPane)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(this.Implementation.OldValue); }
        }

        #endregion OldValue
        #endregion Properties
    }

    #endregion //SpreadsheetActivePaneChangedEventArgs
}
