/*
 * Event arguments that carry a target object, a value and a property path string for an update of
 * a target property. The three properties have internal setters, so only code in this assembly
 * fills them, and handlers elsewhere can only read them. As with the sibling argument types,
 * IWidgetInternalObject exposes a public wrapper, taken from the ExternalObject field or, when
 * that field is null, from CreateExternalObject.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    using Infragistics.Reveal.Controls.Layouts;

    [WpfWidget, UwpWidget, XamWidget]
    internal class PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs : System.EventArgs, System.Runtime.CompilerServices.IWidgetInternalObject
    {
        #region Members
        internal Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs ExternalObject;
        /// <summary>
        /// Virtual, so subclasses can supply a different wrapper; the wrapper gets this instance
        /// and one OnImplementation_PropertyChanged call before it is returned.
        /// </summary>
        internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs ret =
                new Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs(this);
            ret.OnImplementation_PropertyChanged(string.Empty);
            return ret;
        }

        #region IWidgetInternalObject Members

        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }

        #endregion
        #endregion //Members

        #region Properties
        #region Public

        #region Target

        public object Target
        {
            get;
            internal set;
        }

        #endregion

        #region Value

        /// <summary>
        /// Typed as object, so the value is not checked against the target property's type here.
        /// </summary>
        public object Value
        {
            get;
            internal set;
        }

        #endregion

        #region PropertyPath

        /// <summary>
        /// Held as a plain string that nothing here parses or validates; it stays null until set.
        /// </summary>
        public string PropertyPath
        {
            get;
            internal set;
        }

        #endregion
        #endregion

        #endregion
        #region Constructor
        public PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs()
            : base()
        {
        }
        #endregion
    }
}
