using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    #region SpreadsheetHyperlinkExecutingEventArgs

    /// <summary>
    /// Event argument class for the HyperlinkExecuting events.
    /// </summary>
    public class SpreadsheetHyperlinkExecutingEventArgs : System.ComponentModel.CancelEventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs _implementation;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="impl"></param>
        internal SpreadsheetHyperlinkExecutingEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs impl)
        {
            this._implementation = impl;
            // This registers the wrapper as the internal args' ExternalObject to link the two
            // objects both ways.
            this._implementation.ExternalObject = this;
        }

        #endregion //Constructors
        #region Methods
        #region Reset

		/// <summary>
		/// Returns true if the WorkingDirectory property is set.
		/// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        protected bool ShouldSerializeWorkingDirectory()
        {
            // Null is the default and means "not set". Any non-null value is serialized.
            return this.WorkingDirectory != null;
        }

        /// <summary>
        /// Resets the WorkingDirectory property to its default value.
        /// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public void ResetWorkingDirectory()
        {
            // This default must stay in line with ShouldSerializeWorkingDirectory. If the two
            // disagree, a reset value would still be reported as needing serialization.
            this.WorkingDirectory = null;
        }

		/// <summary>
		/// Resets serializable properties to their default values.
		/// </summary>
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
            // Reset restores only WorkingDirectory. Cancel in the base class is left unchanged.
            this.ResetWorkingDirectory();
        }

        #endregion //Reset
        #endregion //Methods

        #region Properties
        #region Hyperlink

        /// <summary>
        /// Gets a reference to the hyperlink that will be executed.
        /// </summary>
        public WorksheetHyperlink Hyperlink
        {
            // The hyperlink comes straight from the internal args with no wrapper or copy.
            get { return this.Implementation.Hyperlink; }
        }

        #endregion //Hyperlink

        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs Implementation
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

        #region WorkingDirectory

        /// <summary>
        /// Gets or sets the current working directory to be used when resolving relative links.
        /// </summary>
        public string WorkingDirectory
        {
            get { return this.Implementation.WorkingDirectory; }
            // A handler's change is written straight into the internal args. Unlike Cancel, no
            // copy step is needed.
            set { this.Implementation.WorkingDirectory = value; }
        }

        #endregion WorkingDirectory

        #endregion Properties
        #region Copy to/from wrapper methods
        /// <summary>
        /// Cancel lives both in the base and in the internal args and is not linked. These methods
        /// copy it one way each.
        /// </summary>
        internal void CopyFromInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs other)
        {
            base.Cancel = other.Cancel;
        }
        internal void CopyToInternalBaseClassInfo(Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs other)
        {
            other.Cancel = base.Cancel;
        }
        #endregion //Copy to/from wrapper methods
    }

    #endregion //SpreadsheetHyperlinkExecutingEventArgs
}
