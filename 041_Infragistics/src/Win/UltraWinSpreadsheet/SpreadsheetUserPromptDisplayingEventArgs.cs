using System;
using System.ComponentModel;
using Infragistics.Controls.Grids.Core;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Event argument class for the UserPromptDisplaying events.
    /// </summary>
    public class SpreadsheetUserPromptDisplayingEventArgs : EventArgs, Infragistics.Portable.Runtime.IWidgetExternalObject
    {
        /// <summary>
        /// Member variable corresponding to the implementation object.
        /// </summary>
        internal readonly Infragistics.Controls.Grids.Core.SpreadsheetUserPromptDisplayingEventArgs _implementation;

        #region Methods
        #region Reset

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        protected bool ShouldSerializeCancel()
        {
            // This class derives from EventArgs and keeps Cancel on the internal args, so it needs
            // no copy methods. The defaults are false for Cancel, null for Caption, false for
            // DisplayMessage and null for Message.
            return this.Cancel;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public void ResetCancel()
        {
            this.Cancel = false;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        protected bool ShouldSerializeCaption()
        {
            return this.Caption != null;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public void ResetCaption()
        {
            this.Caption = null;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        protected bool ShouldSerializeDisplayMessage()
        {
            // DisplayMessage is serialized only when it is true, which matches ResetDisplayMessage
            // setting it to false.
            return this.DisplayMessage;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public void ResetDisplayMessage()
        {
            this.DisplayMessage = false;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        protected bool ShouldSerializeMessage()
        {
            return this.Message != null;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public void ResetMessage()
        {
            this.Message = null;
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public virtual void Reset()
        {
            // These calls restore all four settable properties to their defaults. CanCancel,
            // Exception and Trigger are read-only and stay as they are.
            this.ResetCancel();
            this.ResetCaption();
            this.ResetDisplayMessage();
            this.ResetMessage();
        }

        #endregion //Reset
        #endregion //Methods
        #region Constructors

        internal SpreadsheetUserPromptDisplayingEventArgs(Infragistics.Controls.Grids.Core.SpreadsheetUserPromptDisplayingEventArgs impl)
        {
            this._implementation = impl;
            // This registers the wrapper as the internal args' ExternalObject to link the two
            // objects both ways.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructors
        #region Properties

        #region CanCancel

        /// <summary>
        /// Gets whether the <see cref="Cancel"/> property can be set.
        /// </summary>
        /// <seealso cref="Trigger"/>
        public bool CanCancel
        {
            // Handlers should check this before setting Cancel. Trigger is the related property to
            // consult.
            get { return this.Implementation.CanCancel; }
        }

        #endregion //CanCancel

        #region Cancel
        /// <summary>
        /// Gets or sets a value indicating whether the prompt should be canceled.
        /// </summary>
        public bool Cancel
        {
            get { return this.Implementation.Cancel; }
            // Cancel is stored directly on the internal args, so a handler's value needs no later
            // copy.
            set { this.Implementation.Cancel = value; }
        }
        #endregion //Cancel

        #region Caption

        /// <summary>
        /// Gets or sets the caption of the message box that will display the prompt.
        /// </summary>
        /// <seealso cref="Message"/>
        /// <seealso cref="DisplayMessage"/>
        /// <seealso cref="Trigger"/>
        public string Caption
        {
            get { return this.Implementation.Caption; }
            // A null Caption counts as "not set" for serialization and reset.
            set { this.Implementation.Caption = value; }
        }

        #endregion //Caption
        #region DisplayMessage

        /// <summary>
        /// Gets or sets whether the prompt should be displayed to user.
        /// </summary>
        public bool DisplayMessage
        {
            get { return this.Implementation.DisplayMessage; }
            set { this.Implementation.DisplayMessage = value; }
        }

        #endregion //DisplayMessage
        #region Exception

        /// <summary>
        /// Gets the exception that caused the message to be displayed.
        /// </summary>
        public Exception Exception
        {
            get { return this.Implementation.Exception; }
        }

        #endregion //Exception

        #region Implementation
        /// <summary>
        /// Underlying implementation object
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetUserPromptDisplayingEventArgs Implementation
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

        #region Message

        /// <summary>
        /// Gets or sets the main message to be displayed to user.
        /// </summary>
        /// <seealso cref="Caption"/>
        /// <seealso cref="DisplayMessage"/>
        /// <seealso cref="Trigger"/>
        public string Message
        {
            get { return this.Implementation.Message; }
            set { this.Implementation.Message = value; }
        }

        #endregion //Message

        #region Trigger

        /// <summary>
        /// Gets the trigger that has initiated the display of the prompt.
        /// </summary>
        /// <seealso cref="UltraWinSpreadsheet.SpreadsheetUserPromptTrigger"/>
        public SpreadsheetUserPromptTrigger Trigger
        {
            // This is a cast by underlying value. The public and internal trigger enums must keep
            // the same numbering.
            get { return (SpreadsheetUserPromptTrigger)this.Implementation.Trigger; }
        }

        #endregion Trigger
        #endregion //Properties
    }
}
