/*
 * Exposes an implementation-side width-request object through a facade. DataItem and DataRow are
 * read straight from the wrapped object, and Width reads and writes through to it. Construction
 * stores the implementation, sets its back-reference to this wrapper and, when it can notify,
 * subscribes to its property changes. SetInnerProperty marks a property name during a write, so
 * the matching change notice is not forwarded to the OnImplementation_PropertyChanged hook.
 */
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts {
    public class ListPanelTemplateWidthRequestedEventArgs : System.Runtime.CompilerServices.IWidgetExternalObject
    {
        internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateWidthRequestedEventArgs _implementation;
        /// <summary>
        /// Holds the name of the property being written through SetInnerProperty, or null when no
        /// write is in progress.
        /// </summary>
        protected string _innerPropertyBeingSet;

        public ListPanelTemplateWidthRequestedEventArgs() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateWidthRequestedEventArgs())
        {
        }

        internal ListPanelTemplateWidthRequestedEventArgs(Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateWidthRequestedEventArgs impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;
            INotifyPropertyChanged notifier = _implementation as INotifyPropertyChanged;
            if (notifier != null)
            {
                notifier.PropertyChanged += OnImplementation_PropertyChangedImpl;
            }
        }

        public object DataItem
        {
            get { return this.Implementation.DataItem; }
        }

        public int DataRow
        {
            get { return this.Implementation.DataRow; }
        }

        internal Infragistics.Reveal.Controls.Layouts.Implementation.ListPanelTemplateWidthRequestedEventArgs Implementation
        {
            get { return _implementation; }
        }

        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        /// <summary>
        /// Writable width with no local copy: assigning 120 stores 120 on the implementation, and
        /// the getter then returns whatever the implementation holds.
        /// </summary>
        public double Width
        {
            get { return this.Implementation.Width; }
            set { this.Implementation.Width = value; }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // Drops a notice whose name equals the write in progress, so a change made through
            // SetInnerProperty does not come back to this wrapper as an outside change.
            if (e.PropertyName == _innerPropertyBeingSet)
            {
                return;
            }
            OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// No-op by default; overrides receive only the notices that passed the filter.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
        }

        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : ListPanelTemplateWidthRequestedEventArgs
        {
            // The previous marker is kept so that a nested write restores the outer name when it
            // finishes.
            string previousProperty = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                // Restored in finally, so an exception from the setter does not leave the name
                // marked and silence later notices.
                d._innerPropertyBeingSet = previousProperty;
            }
        }
    }
}
