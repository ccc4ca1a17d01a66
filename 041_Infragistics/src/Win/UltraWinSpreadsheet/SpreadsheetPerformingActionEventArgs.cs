/*
 * Wraps the grid core's command-executing arguments as the WinForms spreadsheet's cancelable
 * performing-action event. Command is mapped to UltraSpreadsheetAction by a numeric enum cast, and
 * CommandParameter is passed through unchanged. Cancel lives in this class's CancelEventArgs base,
 * separate from the internal arguments' Cancel. The two copy methods carry that flag between them:
 * one reads the internal value in, and the other writes the wrapper's value back.
 */
using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the PerformingAction events.
    /// </summary>
    public class SpreadsheetPerformingActionEventArgs : System.ComponentModel.CancelEventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// Leaves Cancel untouched; the body is empty.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        /// <summary>
        /// impl must be non-null; it is the core command-executing arguments.
        /// </summary>
        internal SpreadsheetPerformingActionEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs impl)
        {
            this._implementation = impl;
            // Links the internal arguments back to this wrapper.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Command
        /// <summary>
        /// Gets the command that is being executed.
        /// </summary>
        public Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheetAction Command
        {
            // The cast is by number, so the core command enum and UltraSpreadsheetAction must keep
            // matching values for each member.
            get { return (Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheetAction)this.Implementation.Command; }
        }
        #endregion //Command
        #region CommandParameter
        /// <summary>
        /// Gets the parameter that will be used when executing the action.
        /// </summary>
        public object CommandParameter
        {
            // Passed through without conversion.
            get { return this.Implementation.CommandParameter; }
        }
        #endregion //CommandParameter
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs Implementation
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
        #region Copy to/from wrapper methods
        internal void CopyFromInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs other)
        {
            // Replaces the wrapper's Cancel with the internal one, discarding any value set on the
            // wrapper before this call.
            base.Cancel = other.Cancel;
        }
        internal void CopyToInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs other)
        {
            // Pushes the wrapper's Cancel into the internal arguments; without this, cancelling on
            // the wrapper does not reach them.
            other.Cancel = base.Cancel;
        }
        #endregion //Copy to/from wrapper methods
    }
}
