/*
 * Wraps an implementation-side OnClosedEventArgs as a System.EventArgs, so it can travel through
 * standard .NET events; it carries no data properties of its own. The constructor stores the
 * implementation, gives it a back-reference to this wrapper, and subscribes to its change notices
 * when it implements INotifyPropertyChanged. Notices are forwarded to an overridable hook unless
 * their name matches the write SetInnerProperty is currently performing.
 */
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts {
    public class OnClosedEventArgs : System.EventArgs, System.Runtime.CompilerServices.IWidgetExternalObject
    {
        internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.OnClosedEventArgs _implementation;
        /// <summary>
        /// Name of the write in progress, or null when none; the change handler compares against
        /// it.
        /// </summary>
        protected string _innerPropertyBeingSet;

        public OnClosedEventArgs() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.OnClosedEventArgs())
        {
        }

        internal OnClosedEventArgs(Infragistics.Reveal.Controls.Layouts.Implementation.OnClosedEventArgs impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;
            INotifyPropertyChanged notifier = _implementation as INotifyPropertyChanged;
            if (notifier != null)
            {
                notifier.PropertyChanged += OnImplementation_PropertyChangedImpl;
            }
        }

        internal Infragistics.Reveal.Controls.Layouts.Implementation.OnClosedEventArgs Implementation
        {
            get { return _implementation; }
        }

        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // Skips the echo of a write this wrapper started, so overrides see only changes made
            // elsewhere.
            if (e.PropertyName == _innerPropertyBeingSet)
            {
                return;
            }
            OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// Empty by default; subclasses override it to act on forwarded change names.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
        }

        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : OnClosedEventArgs
        {
            // Saved so that nested calls restore the outer marker; the finally below restores it
            // even when the setter throws.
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
