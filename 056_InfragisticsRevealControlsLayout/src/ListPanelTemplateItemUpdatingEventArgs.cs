/*
 * Wraps an implementation-side event-arguments object behind a thin public facade. Content and
 * Model are read-only and forward to the wrapped object, and Model is converted to its external
 * ListPanelItemModel form on every read. The constructor stores the implementation, gives it a
 * back-reference to this wrapper, and listens for its property changes. SetInnerProperty marks a
 * property name while a setter runs, so the change notice that setter causes is not passed on to
 * the OnImplementation_PropertyChanged hook.
 */
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts {
    public class ListPanelTemplateItemUpdatingEventArgs : System.Runtime.CompilerServices.IWidgetExternalObject
    {
        internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateItemUpdatingEventArgs _implementation;
        /// <summary>
        /// Name of the property being written through SetInnerProperty, or null when no such write
        /// is in progress; change notices with this name are ignored.
        /// </summary>
        protected string _innerPropertyBeingSet;

        public ListPanelTemplateItemUpdatingEventArgs() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateItemUpdatingEventArgs())
        {
        }

        internal ListPanelTemplateItemUpdatingEventArgs(Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateItemUpdatingEventArgs impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;
            // A handler is attached only when the implementation implements
            // INotifyPropertyChanged; otherwise the as-cast yields null and nothing is subscribed.
            INotifyPropertyChanged notifier = _implementation as INotifyPropertyChanged;
            if (notifier != null)
            {
                notifier.PropertyChanged += OnImplementation_PropertyChangedImpl;
            }
        }

        public object Content
        {
            get { return this.Implementation.Content; }
        }

        internal Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateItemUpdatingEventArgs Implementation
        {
            get { return _implementation; }
        }

        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        public ListPanelItemModel Model
        {
            // A new conversion runs on every read; the cast throws InvalidCastException if the
            // converted object is not a ListPanelItemModel.
            get { return (ListPanelItemModel)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this.Implementation.Model); }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // Filters out the echo of a write this wrapper started: while SetInnerProperty is
            // setting "X", a notice for "X" returns here.
            if (e.PropertyName == _innerPropertyBeingSet)
            {
                return;
            }
            OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// Empty hook here; subclasses override it to react to implementation changes that pass the
        /// filter above.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
        }

        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : ListPanelTemplateItemUpdatingEventArgs
        {
            // Saving and restoring the previous name lets calls nest: an inner write for "B"
            // inside a write for "A" puts "A" back afterwards.
            string previousProperty = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                // Runs in finally so the marker is cleared even if the setter throws; otherwise
                // later notices with that name would be dropped.
                d._innerPropertyBeingSet = previousProperty;
            }
        }
    }
}
