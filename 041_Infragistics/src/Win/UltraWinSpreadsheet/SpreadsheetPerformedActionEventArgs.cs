/*
 * Wraps the grid core's command-executed arguments as the WinForms spreadsheet's performed-action
 * event. The internal type is SpreadsheetCommandExecutedEventArgs, so its Command is exposed here
 * as UltraSpreadsheetAction through a numeric enum cast. CommandParameter is passed through
 * unchanged. The constructor links the internal object and this wrapper to each other.
 */
using System;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the PerformedAction events.
    /// </summary>
    public class SpreadsheetPerformedActionEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutedEventArgs _implementation;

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
        /// Takes the core command-executed arguments, not a type named for performed actions; impl
        /// must be non-null.
        /// </summary>
        internal SpreadsheetPerformedActionEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutedEventArgs impl)
        {
            this._implementation = impl;
            // Stores this wrapper on the internal arguments so the two can find each other.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Command
        /// <summary>
        /// Gets the command that has been executed.
        /// </summary>
        public Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheetAction Command
        {
            // Converts by underlying value, so each internal command must share its number with
            // the matching UltraSpreadsheetAction member; a mismatch would report the wrong
            // action.
            get { return (Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheetAction)this.Implementation.Command; }
        }
        #endregion //Command
        #region CommandParameter
        /// <summary>
        /// Gets the parameter that will be used when executing the action.
        /// </summary>
        public object CommandParameter
        {
            // Returned exactly as the internal arguments hold it, with no wrapping or conversion.
            get { return this.Implementation.CommandParameter; }
        }
        #endregion //CommandParameter
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutedEventArgs Implementation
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
        #endregion //Properties
    }
}
