using System;
using Infragistics.Controls.Charts;


namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    ///     Provides data for the <see cref="ConditionalOverlayProperty.ValueResolving"/> event.
    /// </summary>
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    public class SeriesLayerPropertyOverlayValueResolvingEventArgs : EventArgs, Portable.Runtime.IWidgetExternalObject
    {
        #region Constructor

        /// <summary>
        /// Creates an instance of <see cref="SeriesLayerPropertyOverlayValueResolvingEventArgs" />.
        /// </summary>
        public SeriesLayerPropertyOverlayValueResolvingEventArgs()
            : this(new Infragistics.Controls.Charts.SeriesLayerPropertyOverlayValueResolvingEventArgs()) { }
        /// <summary>
        /// Binds to an existing internal event-args object; every property reads and writes through
        /// to it, so a handler's changes reach the charting engine.
        /// </summary>
        internal SeriesLayerPropertyOverlayValueResolvingEventArgs(Infragistics.Controls.Charts.SeriesLayerPropertyOverlayValueResolvingEventArgs impl)
        {
            this._implementation = impl;
            // Registers this instance as the external object, so converting the internal args
            // again yields this same object.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructor
        internal readonly Infragistics.Controls.Charts.SeriesLayerPropertyOverlayValueResolvingEventArgs _implementation;
        internal Infragistics.Controls.Charts.SeriesLayerPropertyOverlayValueResolvingEventArgs Implementation { get { return this._implementation; } }
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        /// <summary>
        /// Gets/sets the value to use for matching.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// The event is responsible for setting this value to the value to use when determining whether or not a 
        /// set of values fall within the range of an overlay's <see cref="SeriesLayerPropertyOverlay.Minimum"/> and <see cref="SeriesLayerPropertyOverlay.Maximum"/>.
        /// </para>
        /// </remarks>
        public object Value
        {
            get
            {
                // Reads straight from the internal args; a value set by an earlier handler is
                // visible to later handlers.
                return this.Implementation.Value;
            }
            set
            {
                // The value is stored on the internal args, which is where the engine reads it
                // back after the event.
                this.Implementation.Value = value;
            }
        }
    }
}
