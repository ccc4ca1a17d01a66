/*
 * Gives public code a facade over an implementation-side description object. DescriptionType reads
 * and writes through directly. Properties converts between the implementation's collection and the
 * public PropertyEditorPropertyDescriptionCollection on every get and set. Construction stores the
 * implementation, sets its back-reference to this wrapper, and subscribes to its change notices
 * when it implements INotifyPropertyChanged. SetInnerProperty marks the name of a write in
 * progress, so that write's own notice is not forwarded to the OnImplementation_PropertyChanged
 * hook.
 */
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts {
    public class PropertyEditorDescriptionObject : System.Runtime.CompilerServices.IWidgetExternalObject
    {
        internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObject _implementation;
        /// <summary>
        /// Name of the property being written through SetInnerProperty, or null otherwise.
        /// </summary>
        protected string _innerPropertyBeingSet;

        public PropertyEditorDescriptionObject() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObject())
        {
        }

        internal PropertyEditorDescriptionObject(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObject impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;
            INotifyPropertyChanged notifier = _implementation as INotifyPropertyChanged;
            if (notifier != null)
            {
                notifier.PropertyChanged += OnImplementation_PropertyChangedImpl;
            }
        }

        public string DescriptionType
        {
            get { return this.Implementation.DescriptionType; }
            set { this.Implementation.DescriptionType = value; }
        }

        internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObject Implementation
        {
            get { return _implementation; }
        }

        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        [System.Runtime.CompilerServices.JsonAPITreatAsCollection]
        public PropertyEditorPropertyDescriptionCollection Properties
        {
            // The getter converts the implementation collection to its external form on each read;
            // a converted object of another type makes the cast throw InvalidCastException.
            get { return (PropertyEditorPropertyDescriptionCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this.Implementation.Properties); }
            // The setter unwraps the public collection back to the implementation type before
            // storing it; a value that does not unwrap to that type throws InvalidCastException.
            set { this.Implementation.Properties = (Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionCollection)System.Runtime.CompilerServices.WidgetUtilities.FromExternalObject(value); }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // Drops the notice caused by this wrapper's own write, so the hook sees only outside
            // changes.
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

        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : PropertyEditorDescriptionObject
        {
            // The outer marker is saved and restored in the finally, so nested writes and
            // exceptions leave it as it was.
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
