/*
 * Internal click-event data that hands out a public ButtonClickEventArgs wrapper through
 * IWidgetInternalObject, building one around itself whenever the ExternalObject field is null.
 */
using Infragistics.Reveal.Controls.Inputs;
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    [WpfWidget]
    [XamWidget]
    [UwpWidget]
    [BlazorIgnore]
    internal class ButtonClickEventArgs : EventArgs, IWidgetInternalObject
    {
        internal Infragistics.Reveal.Controls.Inputs.ButtonClickEventArgs ExternalObject;

        /// <summary>
        /// Wraps this instance, raises one property-change notification on the wrapper before
        /// returning it; subclasses may override to supply another wrapper.
        /// </summary>
        internal virtual Infragistics.Reveal.Controls.Inputs.ButtonClickEventArgs CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Inputs.ButtonClickEventArgs e = new Infragistics.Reveal.Controls.Inputs.ButtonClickEventArgs(this);
            e.OnImplementation_PropertyChanged(string.Empty);
            return e;
        }

        #region IWidgetInternalObject Members

        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                // The newly created wrapper is returned but not stored in the field.
                return this.ExternalObject ?? this.CreateExternalObject();
            }
        }

        #endregion IWidgetInternalObject Members
    }
}
