/*
 * An observable list of PropertyEditorPropertyDescription items, so adds, removes and replacements
 * raise CollectionChanged for listeners. It is bound to a public wrapper collection of the same
 * name, which IWidgetInternalObject returns from the ExternalObject field or, if that field is
 * null, from CreateExternalObject.
 */
using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    [Widget]
    internal class PropertyEditorPropertyDescriptionCollection : ObservableCollection<PropertyEditorPropertyDescription>, System.Runtime.CompilerServices.IWidgetInternalObject
    {
        #region Members
        internal Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionCollection ExternalObject;
        /// <summary>
        /// Virtual, so a derived collection can return its own wrapper type; the wrapper is built
        /// around this collection and notified once through OnImplementation_PropertyChanged.
        /// </summary>
        internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionCollection CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionCollection ret =
                new Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionCollection(this);
            ret.OnImplementation_PropertyChanged(string.Empty);
            return ret;
        }

        #region IWidgetInternalObject Members

        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }

        #endregion
        #endregion //Members

        #region Constructor
        public PropertyEditorPropertyDescriptionCollection()
            : base()
        {
        }
        #endregion
    }
}
