using System;
using Infragistics.Win.UltraWinSpreadsheet;
using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Grids.Core;
namespace Infragistics.Win.UltraWinSpreadsheet
{
    #region SpreadsheetActiveWorksheetChangedEventArgs

    /// <summary>
    /// Event argument class for the ActiveWorksheetChanged events.
    /// </summary>
    public class SpreadsheetActiveWorksheetChangedEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetActiveWorksheetChangedEventArgs _implementation;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="impl"></param>
        internal SpreadsheetActiveWorksheetChangedEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetActiveWorksheetChangedEventArgs impl)
        {
            this._implementation = impl;
            // This back-links the internal args to this wrapper so the internal object can be
            // mapped back to the public one.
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
        internal Infragistics.Controls.Grids.Core.SpreadsheetActiveWorksheetChangedEventArgs Implementation
        {
            get { return this._implementation; }
        }
        #endregion //Implementation

        #region IWidgetExternalObject.InternalObject
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            // Through IWidgetExternalObject this hands out the internal args, matching the link
            // set up in the constructor.
            get { return this.Implementation; }
        }
        #endregion //IWidgetExternalObject.InternalObject

        #region NewValue

        /// <summary>
        /// Gets an instance of <see cref="Worksheet"/> that represents the value of the <see cref="UltraWinSpreadsheet.UltraSpreadsheet.ActiveWorksheet"/> property after the change was made.
        /// </summary>
        public Infragistics.Documents.Excel.Worksheet NewValue
        {
            // The value is returned as is. Worksheet is a document-model type used by both layers,
            // so unlike the pane arguments no external wrapper is looked up.
            get { return Implementation.NewValue; }
        }

        #endregion NewValue

        #region OldValue

        /// <summary>
        /// Gets an instance of <see cref="Worksheet"/> that represents the value of the <see cref="UltraWinSpreadsheet.UltraSpreadsheet.ActiveWorksheet"/> property before the change was made.
        /// </summary>
        public Infragistics.Documents.Excel.Worksheet OldValue
        {
            // As with NewValue, the Worksheet comes straight from the internal args without any
            // conversion.
            get { return Implementation.OldValue; }
        }

        #endregion OldValue
        #endregion Properties
    }

    #endregion //SpreadsheetActiveWorksheetChangedEventArgs
}
