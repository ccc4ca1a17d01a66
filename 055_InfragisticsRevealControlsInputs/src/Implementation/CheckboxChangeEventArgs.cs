/*
 * Holds a checkbox's checked and indeterminate states as event data and ties this internal object
 * to a public CheckboxChangeEventArgs wrapper. The IWidgetInternalObject property hands that
 * wrapper out, building one around this instance when none is stored.
 */
using System;
using Infragistics.Reveal.Framework;
using Infragistics.Reveal.Framework.Implementation;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Inputs.Implementation;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    [XamWidget]
    [WpfWidget]
    [UwpWidget]
    [BlazorIgnore]
    internal class CheckboxChangeEventArgs : EventArgs, IWidgetInternalObject
    {
        #region External Object members

        internal Infragistics.Reveal.Controls.Inputs.CheckboxChangeEventArgs ExternalObject;

        internal virtual Infragistics.Reveal.Controls.Inputs.CheckboxChangeEventArgs CreateExternalObject()
        {
            var retVal = new Infragistics.Reveal.Controls.Inputs.CheckboxChangeEventArgs(this);
            retVal.OnImplementation_PropertyChanged(string.Empty);
            return retVal;
        }

        #region Implementation of IWidgetInternalObject

        object IWidgetInternalObject.ExternalObject
        {
            // Falls back to CreateExternalObject without assigning the field, so repeated calls
            // while it is null yield distinct wrappers.
            get { return this.ExternalObject != null ? this.ExternalObject : CreateExternalObject(); }
        }

        #endregion

        #endregion // External Object members
        /// <summary>
        /// Setters are internal, so outside code can read these states but only this assembly can
        /// set them.
        /// </summary>
        public bool IsChecked { get; internal set; }

        public bool IsIndeterminate { get; internal set; }
    }
}
