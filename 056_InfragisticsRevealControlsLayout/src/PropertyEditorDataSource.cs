/*
 * Wraps an implementation-side data source for a property editor and republishes its changes as
 * this object's own INotifyPropertyChanged events. Context and DescriptionType read and write
 * straight through to the implementation. When the implementation reports a change, the handler
 * drops the name being written by SetInnerProperty. OnImplementation_PropertyChanged then raises
 * PropertyChanged on this wrapper only for Context, DescriptionType or an empty name. Subscribers
 * are held in a private delegate field behind explicit add and remove accessors.
 */
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts {
    public class PropertyEditorDataSource : System.ComponentModel.INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetExternalObject
    {
        internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDataSource _implementation;
        protected string _innerPropertyBeingSet;
        /// <summary>
        /// Backing delegate for the PropertyChanged event; it is null while no subscriber is
        /// attached.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;

        public PropertyEditorDataSource() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDataSource())
        {
        }

        internal PropertyEditorDataSource(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDataSource impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;
            // The implementation type itself implements INotifyPropertyChanged, so no as-cast is
            // needed here.
            INotifyPropertyChanged notifier = _implementation;
            if (notifier != null)
            {
                notifier.PropertyChanged += OnImplementation_PropertyChangedImpl;
            }
        }

        [System.Runtime.CompilerServices.JsonAPITreatAsRef]
        public Infragistics.Reveal.Controls.Description.TypeDescriptionContext Context
        {
            get { return this.Implementation.Context; }
            set { this.Implementation.Context = value; }
        }

        public string DescriptionType
        {
            get { return this.Implementation.DescriptionType; }
            set { this.Implementation.DescriptionType = value; }
        }

        internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDataSource Implementation
        {
            get { return _implementation; }
        }

        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // With no write in progress the marker is null, so a notice whose name is null also
            // matches and is dropped here; only an empty-string name reaches the raise-all branch
            // below.
            if (e.PropertyName == _innerPropertyBeingSet)
            {
                return;
            }
            OnImplementation_PropertyChanged(e.PropertyName);
        }

        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // An empty name is the INotifyPropertyChanged convention for "all properties may have
            // changed", so it is passed on as "" and listeners re-read every value.
            if (string.IsNullOrEmpty(propertyName))
            {
                OnPropertyChanged("");
                return;
            }
            // Only the two properties this wrapper exposes are forwarded: a change named "Context"
            // is raised here as "Context", while any other name raises nothing.
            if (propertyName == "Context" || propertyName == "DescriptionType")
            {
                OnPropertyChanged(propertyName);
            }
        }

        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : PropertyEditorDataSource
        {
            // Nested calls restore the outer name, and the finally restores it even if the setter
            // throws.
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

        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copying the delegate to a local first means a subscriber removed between the null
            // check and the call cannot cause a null invocation.
            PropertyChangedEventHandler handler = _propertyChanged;
            if (handler != null)
            {
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        public event PropertyChangedEventHandler PropertyChanged
        {
            add { _propertyChanged += value; }
            remove { _propertyChanged -= value; }
        }
    }
}
