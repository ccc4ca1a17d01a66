/*
 * Wraps an implementation-side input group collection as a public observable collection of
 * XamInputGroupItem, converting each item between its external and internal form through an
 * adapter. The constructor links the implementation back to this wrapper. CollectionResetting
 * forwards the implementation's resetting notification, and the wrapper stays subscribed to the
 * inner event only while at least one outside handler is attached. SetInnerProperty marks a
 * property name while a setter runs, so that change notifications for that name are ignored.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;

using Infragistics.Framework;
using Infragistics.Reveal;
using Infragistics.Reveal.Collections;
using impl = Infragistics.Reveal.Controls.Inputs.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{	
	public class InputGroupInputCollection : ObservableCollectionWrapper<XamInputGroupItem>, IWidgetExternalObject
	{	
		internal readonly impl::InputGroupInputCollection _implementation;

		protected string _innerPropertyBeingSet;

		private EventHandler<EventArgs> _collectionResetting;

        #region Constructors
        /// <summary>
		/// Initializes a new instance of the InputGroupInputCollection class.
		/// </summary>
		public InputGroupInputCollection() : this(new impl::InputGroupInputCollection())
		{
		}

		/// <summary>
		/// The adapter maps each implementation item to its external wrapper when reading and back
		/// to the implementation item when writing, so the base collection exposes
		/// XamInputGroupItem values while the items are stored as impl items.
		/// </summary>
		internal InputGroupInputCollection(impl::InputGroupInputCollection impl) : base(new AdapterNotifyCollection<XamInputGroupItem, impl::InputGroupItem>(impl, zz => (XamInputGroupItem)WidgetUtilities.ToExternalObject(zz), zz => (impl::InputGroupItem)WidgetUtilities.FromExternalObject(zz)))
		{
			_implementation = impl;
			// Back-link so the implementation object refers to this wrapper.
			_implementation.ExternalObject = this;
		}

		internal impl::InputGroupInputCollection Implementation
		{
			get { return _implementation; }
		}
        #endregion //Constructors

		#region Methods
		#endregion Methods

		#region Events

		#region CollectionResetting
		/// <summary>
		/// Event that occurs prior to the collection being cleared (or at the beginning of a Reset operation) allowing the consumer to perform any required unhooking operations before the operation is performed.
		/// </summary>
		public event EventHandler<EventArgs> CollectionResetting
		{
			add
			{
				// hasValue records whether any handler was attached before this call, so the inner
				// event is hooked only on the first subscriber; adding two handlers hooks it once.
				var hasValue = this._collectionResetting != null;
				this._collectionResetting += value;
				if (this._collectionResetting != null && !hasValue)
					this.Implementation.CollectionResetting += OnCollectionResetting;
			}
			remove
			{
				// The inner event is unhooked only when the last handler goes; removing a handler
				// that was never added leaves the list non-null, so the hook stays.
				var hasValue = this._collectionResetting != null;
				this._collectionResetting -= value;
				if (this._collectionResetting == null && hasValue)
					this.Implementation.CollectionResetting -= OnCollectionResetting;
			}
		}
		#endregion //CollectionResetting

		#endregion Events

		#region Properties

		#endregion Properties

		#region InternalObject

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //InternalObject

		#region Event Handlers

		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// A notification for the property currently being set through SetInnerProperty is
			// dropped, so the wrapper's own write does not echo back into
			// OnImplementation_PropertyChanged.
			if (e.PropertyName == _innerPropertyBeingSet)
				return;

			OnImplementation_PropertyChanged(e.PropertyName);
		}

		internal virtual void OnImplementation_PropertyChanged(string propertyName) { }

		#endregion //Event Handlers

		#region Base Class Overrides

		#endregion //Base Class Overrides

        #region Partial Class Code

		#region OnCollectionResetting
		private void OnCollectionResetting(object sender, EventArgs e)
		{
			this.OnCollectionResetting(e);
		}

		protected virtual void OnCollectionResetting(EventArgs e)
		{
			// Copying the handler to a local means a handler removed between the null check and
			// the call cannot null it out.
			var eh = this._collectionResetting;
			if (eh != null)
				eh(this, e);
		}
		#endregion //OnCollectionResetting

        #endregion //Partial Class Code
	    internal static void SetInnerProperty<T>(T d, object newValue, Action<T,object> setter, string propertyName) where T : InputGroupInputCollection
	    {
            // The previous name is saved and restored in finally, so nested calls keep their own
            // marker and the marker is cleared even if the setter throws.
            string was = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
	        try
	        {
                setter(d, newValue);
	        }
	        finally
	        {
                d._innerPropertyBeingSet = was;
	        }
	    }
	}
}
