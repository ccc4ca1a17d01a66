using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the EditRangePasswordNeeded events.
    /// </summary>
    public class SpreadsheetEditRangePasswordNeededEventArgs : System.ComponentModel.CancelEventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs _implementation;

        #region Methods
        #region Reset

        /// <summary>
        /// Reset is empty. Cancel in the CancelEventArgs base is not reset here.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        internal SpreadsheetEditRangePasswordNeededEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs impl)
        {
            this._implementation = impl;
            // This registers the wrapper as the internal args' ExternalObject to link the two
            // objects both ways.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties
        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs Implementation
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

        #region Ranges

        /// <summary>
        /// Returns a read-only list of the ranges that are protected and can be unlocked by user.
        /// </summary>
        public IList<WorksheetProtectedRange> Ranges
        {
            // The list comes directly from the internal args with no copy made in this wrapper.
            get { return this.Implementation.Ranges; }
        }

        #endregion //Ranges
        #endregion //Properties
        #region Copy to/from wrapper methods
        internal void CopyFromInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs other)
        {
            // Cancel exists both in the base and in the internal args. These methods copy it
            // explicitly in each direction because nothing else keeps the two equal.
            base.Cancel = other.Cancel;
        }
        internal void CopyToInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs other)
        {
            other.Cancel = base.Cancel;
        }
        #endregion //Copy to/from wrapper methods
        #region Public Methods
        #region Unprotect(SecureString)

        /// <summary>
        /// Unlocks all the protected ranges contained in the event using the password provided
        /// </summary>
        /// <param name="password">SecureString instance that represents the password used to unprotect spreadsheet</param>
        public void Unprotect(System.Security.SecureString password)
        {
            // The SecureString is passed through unchanged. This wrapper never converts it to a
            // plain string.
            this.Implementation.Unprotect(password);
        }

        #endregion //Unprotect(SecureString)
        #region Unprotect(string)

        /// <summary>
        /// Unlocks all the protected ranges contained in the event using the password provided
        /// </summary>
        /// <param name="password">String instance that represents the password used to unprotect spreadsheet</param>
        public void Unprotect(string password)
        {
            // This overload takes a plain string and forwards it unchanged to the internal args.
            this.Implementation.Unprotect(password);
        }

        #endregion //Unprotect(string)
        #endregion //Public Methods	
    }
}
