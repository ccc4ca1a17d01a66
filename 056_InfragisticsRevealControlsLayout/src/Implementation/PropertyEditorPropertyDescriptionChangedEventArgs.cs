/*
 * Event arguments for a change to a property description, holding the new value in NewValue. Like
 * the other implementation argument types, they pair with a public wrapper that
 * IWidgetInternalObject exposes, taken from the ExternalObject field when it is set and otherwise
 * from CreateExternalObject.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    using Infragistics.Reveal.Controls.Layouts;

    [WpfWidget, UwpWidget, XamWidget]
    internal class PropertyEditorPropertyDescriptionChangedEventArgs : System.EventArgs, System.Runtime.CompilerServices.IWidgetInternalObject
    {
        #region Members
        internal Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionChangedEventArgs ExternalObject;
        /// <summary>
        /// The wrapper receives this instance and gets one OnImplementation_PropertyChanged call
        /// before it is handed back.
        /// </summary>
        internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionChangedEventArgs CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionChangedEventArgs ret =
                new Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionChangedEventArgs(this);
            ret.OnImplementation_PropertyChanged(string.Empty);
            return ret;
        }

        #region IWidgetInternalObject Members

        /// <summary>
        /// Implemented explicitly, so it is visible only through an IWidgetInternalObject reference
        /// and does not collide with the internal ExternalObject field.
        /// </summary>
        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }

        #endregion
        #endregion //Members

        #region Properties
        #region Public

        #region NewValue

        /// <summary>
        /// Typed as object with a public setter, so any value, including null, can be stored;
        /// nothing here checks it.
        /// </summary>
        [JsonAPIPrimitiveValue()]
        public object NewValue
        {
            get;
            set;
        }

        #endregion
        #endregion

        #endregion
        #region Constructor
        public PropertyEditorPropertyDescriptionChangedEventArgs()
            : base()
        {
        }
        #endregion
    }
}
