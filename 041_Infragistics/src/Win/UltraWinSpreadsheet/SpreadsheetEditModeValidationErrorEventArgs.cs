/*
 * Wraps the grid core's edit-mode validation-error arguments for the WinForms spreadsheet. Action,
 * CanStayInEditMode, Cell and ValidationRule are read live from the internal arguments, and
 * setting Action writes straight through to them. The Reset, ResetAction and ShouldSerializeAction
 * members treat ShowPrompt as the default value of Action.
 */
using System;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the EditModeValidationError events.
    /// </summary>
    public class SpreadsheetEditModeValidationErrorEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// Follows the ComponentModel ShouldSerialize naming pattern for the Action property.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        protected bool ShouldSerializeAction()
        {
            // Returns true whenever Action is not ShowPrompt, the value that ResetAction restores,
            // so Action is reported as changed only when it differs from that value.
            return this.Action != Win.UltraWinSpreadsheet.SpreadsheetEditModeValidationErrorAction.ShowPrompt;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public void ResetAction()
        {
            // Goes through the Action setter, so the internal arguments' Action changes as well.
            this.Action = SpreadsheetEditModeValidationErrorAction.ShowPrompt;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
            // Action is the only property this class resets.
            this.ResetAction();
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        /// <summary>
        /// impl must be non-null, because it is dereferenced at once.
        /// </summary>
        internal SpreadsheetEditModeValidationErrorEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorEventArgs impl)
        {
            this._implementation = impl;
            // Links the internal arguments back to this wrapper.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Action

        /// <summary>
        /// Gets or sets the Action that will be taken when handling EditModeValidationError.
        /// </summary>
        public Win.UltraWinSpreadsheet.SpreadsheetEditModeValidationErrorAction Action
        {
            // The enum cast converts by underlying numeric value, so each member of the public and
            // internal SpreadsheetEditModeValidationErrorAction enums must keep the same number;
            // otherwise a value maps to the wrong action.
            get { return (Win.UltraWinSpreadsheet.SpreadsheetEditModeValidationErrorAction)this.Implementation.Action; }
            // This is the same numeric cast in reverse, with no range check, so an undefined
            // public value passes into the internal arguments unchanged.
            set { this.Implementation.Action = (Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorAction)value; }
        }

        #endregion //Action

        #region CanStayInEditMode

        /// <summary>
        /// Indicates whether the edit mode can be maintained.
        /// </summary>
        public bool CanStayInEditMode
        {
            // Read from the internal arguments on every access; the wrapper holds no copy.
            get { return this.Implementation.CanStayInEditMode; }
        }

        #endregion //CanStayInEditMode
        #region Cell
        public Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell Cell
        {
            // Each read wraps the internal cell in a new SpreadsheetCell.
            get { return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(this.Implementation.Cell); }
        }
        #endregion //Cell
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorEventArgs Implementation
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
        #region ValidationRule

        /// <summary>
        /// Returns the rule violated while attempting to commit the changes made during edit mode.
        /// </summary>
        public DataValidationRule ValidationRule
        {
            // DataValidationRule is returned as is, with no wrapper, because both layers use this
            // documents-library type.
            get { return this.Implementation.ValidationRule; }
        }

        #endregion ValidationRule
        #endregion //Properties
    }
}
