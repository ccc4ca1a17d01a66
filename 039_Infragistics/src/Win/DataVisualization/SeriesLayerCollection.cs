/*
 * Exposes a chart-level series layer collection as a collection of public SeriesLayer wrappers.
 * The base class works over an adapter that converts each element between its inner and wrapper
 * forms on the way in and out. The CollectionResetting event is forwarded from the inner
 * collection, but only while this wrapper has at least one handler of its own, so an unused
 * wrapper attaches nothing to the inner collection.
 */
using System;
using Infragistics.Collections;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// A collection of SeriesLayers.
    /// </summary>
    public
		class SeriesLayerCollection:
		ObservableCollectionWrapper<SeriesLayer>,
		IWidgetExternalObject
    {
        #region Members

        internal readonly Infragistics.Controls.Charts.SeriesLayerCollection _implementation;
        private EventHandler<EventArgs> _collectionResetting;

        #endregion // Members

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the SeriesLayerCollection class.
        /// </summary>
        public
            SeriesLayerCollection()
            : this(new Infragistics.Controls.Charts.SeriesLayerCollection())
        {
        }

        /// <summary>
        /// The adapter's first lambda maps an inner layer to its wrapper and the second maps a
        /// wrapper back. Items added here therefore land in impl, and items in impl appear here as
        /// SeriesLayer objects.
        /// </summary>
        internal
		SeriesLayerCollection(Infragistics.Controls.Charts.SeriesLayerCollection impl)
			: base(new AdapterNotifyCollection<SeriesLayer, Infragistics.Controls.Charts.SeriesLayer>(impl, zz => (SeriesLayer) WidgetUtilities.ToExternalObject(zz), zz => (Infragistics.Controls.Charts.SeriesLayer) WidgetUtilities.FromExternalObject(zz)))
        {
            _implementation = impl;
            _implementation.ExternalObject = this;
        }
        #endregion // Constructor				

        #region Methods

        #region Public

        #region Reset
        /// <summary>
        /// Resets the collection. The base implementation does nothing.
        /// </summary>
        public virtual void Reset()
        {
        }
        #endregion // Reset

        #endregion // Public

        #region Protected

        #region OnCollectionResetting

        /// <summary>
        /// Raises the <see cref="CollectionResetting"/> event.
        /// </summary>
        /// <param name="e">The event arguments.</param>
        protected virtual void OnCollectionResetting(EventArgs e)
        {
            EventHandler<EventArgs> evt = this._collectionResetting;

            if (evt != null)
                evt(this, e);
        }

        /// <summary>
        /// This is the handler attached to the inner collection's event. It passes the inner
        /// arguments through unchanged, but the sender becomes this collection instead of the inner
        /// one.
        /// </summary>
        private void OnCollectionResetting(object sender, EventArgs e)
        {
            this.OnCollectionResetting(e);
        }
        #endregion // OnCollectionResetting

        #endregion // Protected

        #endregion // Methods

        #region Events

        #region CollectionResetting

        /// <summary>
        /// Occurs when the collection is being reset.
        /// </summary>
        public event EventHandler<EventArgs> CollectionResetting
        {
            add
            {
                EventHandler<EventArgs> oldEvent = this._collectionResetting;
                this._collectionResetting += value;

                // Attaches to the inner event only when the handler list goes from null to
                // non-null, so adding a second handler doesn't attach the forwarder twice and
                // raise each event twice.
                if (this._collectionResetting != null && oldEvent == null)
                    this.Implementation.CollectionResetting += this.OnCollectionResetting;
            }
            remove
            {
                EventHandler<EventArgs> oldEvent = this._collectionResetting;
                this._collectionResetting -= value;

                // Detaches only when the last handler is removed. Removing a handler that was
                // never added leaves the list unchanged, so nothing is detached.
                if (this._collectionResetting == null && oldEvent != null)
                    this.Implementation.CollectionResetting -= this.OnCollectionResetting;
            }
        }

        #endregion // CollectionResetting

        #endregion // Events

        #region Internal

        internal Infragistics.Controls.Charts.SeriesLayerCollection Implementation { get { return _implementation; } }

        #endregion // Internal

		#region IWidgetExternalObject Members

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion

	}
}
