/*
 * Exposes an implementation-side collection of description objects as a public observable
 * collection of PropertyEditorDescriptionObject. The base class receives an adapter over the
 * implementation collection and two converters. One turns each implementation item into its
 * external wrapper, and the other unwraps external items back, so items cross in both directions
 * through WidgetUtilities. The constructor also gives the implementation a back-reference to this
 * wrapper. SetInnerProperty and the change filter use the same name-marker scheme as the other
 * wrappers.
 */
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts {
    public class PropertyEditorDescriptionObjectCollection : Infragistics.Reveal.Collections.ObservableCollectionWrapper<PropertyEditorDescriptionObject>, System.Runtime.CompilerServices.IWidgetExternalObject
    {
        internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObjectCollection _implementation;
        /// <summary>
        /// Name of the write SetInnerProperty has in progress, or null when none is running.
        /// </summary>
        protected string _innerPropertyBeingSet;

        public PropertyEditorDescriptionObjectCollection() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObjectCollection())
        {
        }

        /// <summary>
        /// The base is built before the body runs, so the adapter takes impl directly rather than
        /// the field. The first converter maps items read from the implementation to external
        /// wrappers; the second unwraps items handed in by callers before they are stored.
        /// </summary>
        internal PropertyEditorDescriptionObjectCollection(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObjectCollection impl)
            : base(new Infragistics.Reveal.Collections.AdapterNotifyCollection<PropertyEditorDescriptionObject, Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObject>(
                impl,
                item => (PropertyEditorDescriptionObject)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(item),
                item => (Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObject)System.Runtime.CompilerServices.WidgetUtilities.FromExternalObject(item)))
        {
            _implementation = impl;
            // The back-reference lets the implementation collection reach this wrapper as its
            // external object.
            _implementation.ExternalObject = this;
        }

        internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObjectCollection Implementation
        {
            get { return _implementation; }
        }

        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // When invoked, it ignores a notice named like the write in progress, so the hook sees
            // only outside changes.
            if (e.PropertyName == _innerPropertyBeingSet)
            {
                return;
            }
            OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// Empty default hook for subclasses.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
        }

        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : PropertyEditorDescriptionObjectCollection
        {
            // Saving the previous name lets writes nest, and restoring it in the finally keeps the
            // marker correct even when the setter throws.
            string previousProperty = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = previousProperty;
            }
        }
    }
}
