/*
 * Empty event arguments for a property description button click. They hold no data of their own
 * and pair with a public wrapper of the same name in the Layouts namespace. IWidgetInternalObject
 * returns that wrapper from the ExternalObject field or, when the field is null, from
 * CreateExternalObject.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    using Infragistics.Reveal.Controls.Layouts;

    [WpfWidget, UwpWidget, XamWidget]
    internal class PropertyEditorPropertyDescriptionButtonClickEventArgs : System.EventArgs, System.Runtime.CompilerServices.IWidgetInternalObject
    {
        #region Members
        internal Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionButtonClickEventArgs ExternalObject;
        /// <summary>
        /// Virtual, so derived argument types can supply their own wrapper; the new wrapper is
        /// built around this instance and notified once through OnImplementation_PropertyChanged
        /// before it is returned.
        /// </summary>
        internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionButtonClickEventArgs CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionButtonClickEventArgs ret =
                new Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionButtonClickEventArgs(this);
            ret.OnImplementation_PropertyChanged(string.Empty);
            return ret;
        }

        #region IWidgetInternalObject Members

        /// <summary>
        /// Implemented explicitly, so it is reachable only through an IWidgetInternalObject
        /// reference and does not clash with the internal field of the same name.
        /// </summary>
        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }

        #endregion
        #endregion //Members

        #region Constructor
        public PropertyEditorPropertyDescriptionButtonClickEventArgs()
            : base()
        {
        }
        #endregion
    }
}
