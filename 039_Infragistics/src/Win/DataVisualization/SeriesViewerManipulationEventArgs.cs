using System;

using Infragistics.Controls.Charts;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Provides data about a manipulation of a series viewer.
    /// </summary>
    public class SeriesViewerManipulationEventArgs : System.EventArgs, Portable.Runtime.IWidgetExternalObject
    {
        #region Constructor

        /// <summary>
        /// The public constructor creates its own internal args, so the manipulation flags work
        /// even when the object is not raised by the engine.
        /// </summary>
        public SeriesViewerManipulationEventArgs()
            : this(new Controls.SeriesViewerManipulationEventArgs()) { }
        internal SeriesViewerManipulationEventArgs(Controls.SeriesViewerManipulationEventArgs impl)
        {
            this._implementation = impl;
            // Registers this wrapper with the internal args so a round trip through the runtime
            // returns this instance.
            this._implementation.ExternalObject = this;
        }
        #endregion //Constructor

        #region Implementation

        /// <summary>
        /// Holds the internal args for the lifetime of this wrapper; both flags are stored there,
        /// not here.
        /// </summary>
        internal readonly Controls.SeriesViewerManipulationEventArgs _implementation;
        internal Controls.SeriesViewerManipulationEventArgs Implementation { get { return this._implementation; } }

        #endregion //Implementation

        #region Properties

        #region IsDragZoom

        /// <summary>
        /// Gets/Sets whether the manipulation has occurred because of a drag zoom.
        /// </summary>
        public bool IsDragZoom
        {
            // Both flags are independent booleans, and nothing here stops both being true at once.
            get { return this.Implementation.IsDragZoom; }
            set { this.Implementation.IsDragZoom = value; }
        }

        #endregion //IsDragZoom

        #region IsZoomPan

        /// <summary>
        /// Gets/Sets whether the manipulation has occurred because of a zoom pan.
        /// </summary>
        public bool IsZoomPan
        {
            get { return this.Implementation.IsZoomPan; }
            set { this.Implementation.IsZoomPan = value; }
        }

        #endregion //IsZoomPan

        #endregion //Properties
        #region Base class overrides

        /// <summary>
        /// Exposes the internal args for the runtime's external-to-internal mapping.
        /// </summary>
        object Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        #endregion //Base class overrides

    }
}
