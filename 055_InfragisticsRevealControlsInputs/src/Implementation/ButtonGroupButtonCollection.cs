/*
 * Holds a button group's buttons as an observable list and can produce a matching outward-facing
 * wrapper object on demand. Clearing the list first raises CollectionResetting, so listeners are
 * told before the items are removed.
 */
using System;
using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    [Widget]
    [TSClientName("XButtonGroupButtonCollection", AllowObfuscation = true)]
    [TSWidget("XButtonGroupButtonCollection")]
    [JsonAPIWidget("ButtonGroupButtonCollection")]
    [BlazorIgnore]
    internal class ButtonGroupButtonCollection : ObservableCollection<Button>, IWidgetInternalObject
    {
        internal Inputs.ButtonGroupButtonCollection ExternalObject;
        internal virtual Inputs.ButtonGroupButtonCollection CreateExternalObject() 
        {
            var btnCollection = new Inputs.ButtonGroupButtonCollection(this);
            btnCollection.OnImplementation_PropertyChanged(string.Empty);

            return btnCollection; 
        }

        #region IWidgetInternalObject

        /// <summary>
        /// The created wrapper is not stored here, so each read while ExternalObject is null builds
        /// a new one.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }
        #endregion //IWidgetInternalObject

        public event EventHandler<EventArgs> CollectionResetting;

        protected override void ClearItems()
        {
            // Raised before base.ClearItems so handlers can still see the buttons; the event args
            // passed are null, not EventArgs.Empty.
            if (this.CollectionResetting != null)
                this.CollectionResetting(this, null);

            base.ClearItems();
        }
    }
}
