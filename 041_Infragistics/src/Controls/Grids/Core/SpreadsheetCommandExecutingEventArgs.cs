namespace Infragistics.Controls.Grids.Core
{
#region Using directives

using System;
using Infragistics.Portable.Runtime;

#endregion // Using directives.

#region SpreadsheetCommandExecutingEventArgs

    /// <summary>
    /// Provides information about an action the user is attempting to perform.
    /// </summary>
    /// <seealso cref="SpreadsheetCommandType"/>
	[DontObfuscate]
    [WpfWidget]
    [WFWidget("SpreadsheetPerformingActionEventArgs")]
    [TSWidget("SpreadsheetActionExecutingEventArgs")]
    [JsonAPIIgnore]
    internal class SpreadsheetCommandExecutingEventArgs : System.ComponentModel.CancelEventArgs, IWidgetInternalObject
    {
        #region Members

        /// <summary>
        /// These are read-only; this event can still be vetoed through Cancel, which comes from
        /// CancelEventArgs.
        /// </summary>
        private readonly SpreadsheetCommandType _command;
        private readonly object _commandParameter;
        private readonly object _sourceElement;

        #region External Object

        internal Win.UltraWinSpreadsheet.SpreadsheetPerformingActionEventArgs ExternalObject;

        /// <summary>
        /// The external type uses the "PerformingAction" name, matching the WFWidget attribute on
        /// the class.
        /// </summary>
        internal virtual Win.UltraWinSpreadsheet.SpreadsheetPerformingActionEventArgs CreateExternalObject()
        {
            return new Win.UltraWinSpreadsheet.SpreadsheetPerformingActionEventArgs(this);
        }

        /// <summary>
        /// A stored ExternalObject is returned as is; otherwise each read builds a new wrapper.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


        #endregion External Object

        #endregion // Members

        #region Constructor

        /// <summary>
        /// Cancel starts as false, the CancelEventArgs default, and a handler sets it to stop the
        /// command.
        /// </summary>
        internal SpreadsheetCommandExecutingEventArgs(
            SpreadsheetCommandType command,
            object commandParameter,
            object sourceElement
            )
        {
            _command = command;
            _commandParameter = commandParameter;
            _sourceElement = sourceElement;
        }

        #endregion // Constructor

        #region Public Properties

        /// <summary>
        /// Returns a <see cref="SpreadsheetCommandType"/> enumeration that identifies the action.
        /// </summary>
        public SpreadsheetCommandType Command
        {
            get { return _command; }
        }

        /// <summary>
        /// Returns an <see cref="Object"/> that represents the parameter to the action.
        /// </summary>
        public object CommandParameter
        {
            get { return _commandParameter; }
        }

        /// <summary>
        /// Returns an <see cref="Object"/> that represents the element of the user interface on which the action is being performed.
        /// </summary>
        [SuppressWidgetMember]
        public object SourceElement
        {
            get { return _sourceElement; }
        }

        #endregion // Public Properties
    }
    #endregion // SpreadsheetCommandExecutingEventArgs
}
