/*
 * Keeps an input group's InputGroupItem entries as an observable list, hands out a public wrapper
 * built around it, and warns listeners before the list is emptied.
 */
using System;
using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    [Widget]
    [TSClientName("XInputGroupInputCollection", AllowObfuscation = true)]
    [TSWidget("XInputGroupInputCollection")]
    [BlazorIgnore]
    [JsonAPIWidget("InputGroupInputCollection")]
    internal class InputGroupInputCollection : ObservableCollection<InputGroupItem>, IWidgetInternalObject
    {
        /// <summary>
        /// Wrapper paired with this collection; while it is unset, the interface getter builds a
        /// new wrapper on every read.
        /// </summary>
        internal Infragistics.Reveal.Controls.Inputs.InputGroupInputCollection ExternalObject;

        internal virtual Infragistics.Reveal.Controls.Inputs.InputGroupInputCollection CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Inputs.InputGroupInputCollection externalObject = new Infragistics.Reveal.Controls.Inputs.InputGroupInputCollection(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }

        object IWidgetInternalObject.ExternalObject
        {
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }

        public event EventHandler<EventArgs> CollectionResetting;

        protected override void ClearItems()
        {
            // Raised before base.ClearItems so handlers can still read every item; the args passed
            // are null, and nothing is raised when no handler is attached.
            if (this.CollectionResetting != null) { this.CollectionResetting(this, null); }
            base.ClearItems();
        }
    }
}
