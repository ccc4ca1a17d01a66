/*
 * Carries a button group's selection-change event and hands out its outward-facing wrapper, which
 * is built on demand when none is set.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    [XamWidget]
    [WpfWidget]
    [UwpWidget]
    [BlazorIgnore]
    internal class ButtonGroupSelectionChangedEventArgs : EventArgs, IWidgetInternalObject
    {
        internal Inputs.ButtonGroupSelectionChangedEventArgs ExternalObject;
        internal virtual Inputs.ButtonGroupSelectionChangedEventArgs CreateExternalObject() { var e_ = new Inputs.ButtonGroupSelectionChangedEventArgs(this); e_.OnImplementation_PropertyChanged(string.Empty); return e_; }

        #region IWidgetInternalObject

        /// <summary>
        /// Falls back to CreateExternalObject without caching, so every access with a null
        /// ExternalObject yields a new wrapper.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }
        #endregion //IWidgetInternalObject

    }
}
