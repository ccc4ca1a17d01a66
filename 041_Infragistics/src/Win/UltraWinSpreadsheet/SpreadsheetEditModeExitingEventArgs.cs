using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the EditModeExiting events.
    /// </summary>
    public class SpreadsheetEditModeExitingEventArgs : System.ComponentModel.CancelEventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs _implementation;

        #region Methods
        #region Reset

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        protected bool ShouldSerializeAcceptChanges()
        {
            // AcceptChanges is serialized only when it is true, so false is treated as the
            // default. That matches ResetAcceptChanges.
            return this.AcceptChanges;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public void ResetAcceptChanges()
        {
            // This default must stay in line with ShouldSerializeAcceptChanges. If the two
            // disagree, a reset value would still be reported as needing serialization.
            this.AcceptChanges = false;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
            // Reset clears only AcceptChanges. Cancel in the base class is left untouched.
            this.ResetAcceptChanges();
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        internal SpreadsheetEditModeExitingEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs impl)
        {
            this._implementation = impl;
            // This registers the wrapper as the internal args' ExternalObject to link the two
            // objects both ways.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region AcceptChanges
        /// <summary>
        /// Gets or sets a value indicating whether the changes made in edit mode should be applied after edit mode exits.
        /// </summary>
        public bool AcceptChanges
        {
            get { return this.Implementation.AcceptChanges; }
            // Reads and writes go straight to the internal args with no local copy, so no copy
            // step is needed for AcceptChanges, unlike Cancel.
            set { this.Implementation.AcceptChanges = value; }
        }
        #endregion //AcceptChanges
        #region CanCancel
        /// <summary>
        /// Indicates whether the <see cref="System.ComponentModel.CancelEventArgs.Cancel"/> property can be set to true.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// If the edit mode exiting is caused by user attempting to navigate away (such as by pressing an arrow key with continuous cell
        /// navigation mode enabled) or by trying to select a new range, then the edit mode cannot be canceled and this property will return false.
        /// </para>
        /// </remarks>
        public bool CanCancel
        {
            // Handlers should check this before setting Cancel. According to the remarks it is
            // false when the exit comes from navigating or selecting a new range.
            get { return this.Implementation.CanCancel; }
        }
        #endregion //CanCancel
        #region Cell
        /// <summary>
        /// Returns the spreadsheet cell.
        /// </summary>
        public Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell Cell
        {
            get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this.Implementation.Cell); }
        }
        #endregion //Cell
        #region EditText
        /// <summary>
        /// Returns the text that has been cached during the edit mode.
        /// </summary>
        public string EditText
        {
            // EditText is read-only here. It reports the text held by the internal args and cannot
            // be changed through this wrapper.
            get { return this.Implementation.EditText; }
        }
        #endregion //EditText
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs Implementation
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
        /// <summary>
        /// Cancel lives both in the base and in the internal args and is not linked. These methods
        /// copy it one way each, before and after handlers as the raiser chooses.
        /// </summary>
        internal void CopyFromInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs other)
        {
            base.Cancel = other.Cancel;
        }
        internal void CopyToInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs other)
        {
            other.Cancel = base.Cancel;
        }
        #endregion //Copy to/from wrapper methods
    }
}
