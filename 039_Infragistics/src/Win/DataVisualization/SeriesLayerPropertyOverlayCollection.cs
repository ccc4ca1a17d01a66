using System;

using Infragistics.Collections;
using Infragistics.Controls.Charts;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// A strongly typed collection that contains <see cref="SeriesLayerPropertyOverlay" /> objects.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// Once you add overlays you can then change the layers' <b>Overlay</b> property to change the layer as specified by the overlay.
    /// </para>
    /// </remarks>
    /// <seealso cref="ConditionalProperty.Overlays"/>
    public class SeriesLayerPropertyOverlayCollection : ObservableCollectionWrapper<SeriesLayerPropertyOverlay>, Portable.Runtime.IWidgetExternalObject
    {
        #region Constructor

        /// <summary>
        /// Creates an instance of <see cref="SeriesLayerPropertyOverlayCollection" />.
        /// </summary>
        public SeriesLayerPropertyOverlayCollection()
            : this(new Controls.Charts.SeriesLayerPropertyOverlayCollection()) { }

        /// <summary>
        /// Wraps an existing internal collection; the adapter converts each item between its
        /// internal and external form on every read and write, so both views always hold the same
        /// items.
        /// </summary>
        internal SeriesLayerPropertyOverlayCollection(Controls.Charts.SeriesLayerPropertyOverlayCollection impl)
            : base(new Infragistics.Collections.AdapterNotifyCollection<SeriesLayerPropertyOverlay, Controls.Charts.SeriesLayerPropertyOverlay>(
                impl, zz => (SeriesLayerPropertyOverlay)Portable.Runtime.WidgetUtilities.ToExternalObject(zz), zz => (Controls.Charts.SeriesLayerPropertyOverlay)Portable.Runtime.WidgetUtilities.FromExternalObject(zz)))
        {
            this._implementation = impl;
            // Registers this wrapper as the internal collection's external object, so a later
            // lookup from the internal side returns this same instance rather than a new one.
            this._implementation.ExternalObject = this;

        }

        #endregion //Constructor
        /// <summary>
        /// Hides the base field with "new" so this class keeps a typed reference to the internal
        /// collection; it is set once in the constructor and never replaced.
        /// </summary>
        internal readonly new Controls.Charts.SeriesLayerPropertyOverlayCollection _implementation;
        internal Controls.Charts.SeriesLayerPropertyOverlayCollection Implementation { get { return this._implementation; } }

        /// <summary>
        /// Exposes the wrapped collection to the widget runtime, which uses it to map this wrapper
        /// back to its internal object.
        /// </summary>
        object Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        /// <summary>
        /// Does not alter the collection; derived classes may override it to reset their state.
        /// </summary>
        public virtual void Reset()
        {
        }

        #region Event Forwarding

        /// <summary>
        /// Bridges the internal collection's event onto this wrapper, passing the same event
        /// arguments on.
        /// </summary>
        private void OnCollectionResetting(object sender, System.EventArgs e)
        {
            this.OnCollectionResetting(e);
        }

        /// <summary>
        /// This event is raised just before the items in the collection are cleared
        /// </summary>
        /// <param name="e">Arguments of the event being raised.</param>
        protected virtual void OnCollectionResetting(System.EventArgs e)
        {
            // Copies the delegate to a local first, so a handler removed on another thread between
            // the null check and the call cannot cause a null reference.
            EventHandler<System.EventArgs> handler = this._collectionResetting;
            if (null != handler)
            {
                handler(this, e);
            }
        }

        private System.EventHandler<System.EventArgs> _collectionResetting;

        /// <summary>
        /// This event is raised just before the items in the collection are cleared
        /// </summary>
        public event EventHandler<System.EventArgs> CollectionResetting
        {
            add
            {
                // The old value is captured so the internal event is subscribed only on the first
                // handler added; adding more handlers never subscribes the bridge twice.
                EventHandler<System.EventArgs> oldHandler = this._collectionResetting;
                _collectionResetting += value;
                if (_collectionResetting != null && oldHandler == null)
                {
                    this.Implementation.CollectionResetting += OnCollectionResetting;
                }
            }
            remove
            {
                // Unsubscribes from the internal collection only when the last handler is removed,
                // so the internal object holds no reference back to this wrapper while nobody
                // listens.
                EventHandler<System.EventArgs> oldHandler = this._collectionResetting;
                _collectionResetting -= value;
                if (_collectionResetting == null && oldHandler != null)
                {
                    this.Implementation.CollectionResetting -= OnCollectionResetting;
                }
            }
        }
        #endregion //Event Forwarding
    }
}
