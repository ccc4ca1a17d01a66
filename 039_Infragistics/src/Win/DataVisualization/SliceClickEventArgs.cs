using Infragistics.Controls.Charts;
using System;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Provides data for the <see cref="RadialSlice.SliceClick"/> event.
    /// </summary>
    [System.ComponentModel.EditorBrowsable( System.ComponentModel.EditorBrowsableState.Never )]
    public class SliceClickEventArgs : EventArgs, Portable.Runtime.IWidgetExternalObject
    {
        #region Constructor

        /// <summary>
        /// Only the engine creates these args; the wrapper is registered on the internal object so
        /// later conversions reuse it.
        /// </summary>
        internal SliceClickEventArgs( Controls.Charts.SliceClickEventArgs impl )
        {
            this._implementation = impl;
            this._implementation.ExternalObject = this;
        }

        #endregion Constructor
        #region Implementation

        /// <summary>
        /// Readonly link to the internal args; the IsExploded and IsSelected setters write through
        /// it.
        /// </summary>
        internal readonly Controls.Charts.SliceClickEventArgs _implementation;
        internal Controls.Charts.SliceClickEventArgs Implementation { get { return this._implementation; } }

        #endregion Implementation
        #region Properties

        #region Bounds

        /// <summary>
        /// Converted on each read from the engine's bounds into the control's rectangle type.
        /// </summary>
        public Rectangle Bounds { get { return DVAPIConverters.ConvertRect( this.Implementation.Bounds ); } }

        #endregion Bounds
        #region DataContext

        /// <summary>
        /// Gets the data context associated with the morphing data slice.
        /// </summary>
        /// <value>An object that represents the data associated with the morphing slice.</value>
        /// <remarks>
        /// <para class="body">
        /// Morphing data slices provide efficient binding by deferring all data models until they are requested to be shown in
        /// the UI. Initial size or display may not be necessary, in these cases, there is a significant performance gain by not materializing the volumes of underlying slice data.
        /// The <b>DataContext</b> property returns an object that represents the morphing slice's model.
        /// </para>
        /// </remarks>
        public object DataContext { get { return this.Implementation.DataContext; } }

        #endregion DataContext
        #region EndAngle

        /// <summary>
        /// Gets the angle in degrees, divergent from zero in a clockwise direction, which defines the ending location of the morphing radial slice.
        /// </summary>
        /// <value>The ending point of the slice defined as an angle in degrees from zero in a clockwise direction.</value>
        public double EndAngle { get { return this.Implementation.EndAngle; } }

        #endregion EndAngle
        #region Fill

        /// <summary>
        /// Gets the fill color of the slice the user clicked.
        /// </summary>
        /// <value>An object used to specify the fill of the slice the user clicked.</value>
        public Brush Fill { get { return Brush.FromBrush( this.Implementation.Fill ); } }

        #endregion Fill
        #region Index

        /// <summary>
        /// Gets the index associated with the slice the user clicked.
        /// </summary>
        public int Index { get { return this.Implementation.Index; } }

        #endregion Index
        #region IsExploded

        /// <summary>
        /// Gets or sets whether the slice the user clicked is exploded.
        /// </summary>
        public bool IsExploded { get { return this.Implementation.IsExploded; } set { this.Implementation.IsExploded = value; } }

        #endregion IsExploded
        #region IsOthersSlice

        /// <summary>
        /// Gets whether the slice the user clicked is a consolidated <b>Others slice</b>.
        /// </summary>
        public bool IsOthersSlice { get { return this.Implementation.IsOthersSlice; } }

        #endregion IsOthersSlice
        #region IsSelected

        /// <summary>
        /// Gets or sets whether the slice the user clicked is selected.
        /// </summary>
        public bool IsSelected { get { return this.Implementation.IsSelected; } set { this.Implementation.IsSelected = value; } }

        #endregion IsSelected

        #region Origin

        /// <summary>
        /// Gets the center of the morphing radial slice.
        /// </summary>
        /// <value>The coordinate point that defines the origin or center of the morphing slice.</value>
        public Point Origin { get { return DVAPIConverters.ConvertPoint( this.Implementation.Origin ); } }

        #endregion Origin
        #region Outline

        /// <summary>
        /// Gets the stroke color of the slice the user clicked.
        /// </summary>
        /// <value>An object used to specify the fill of the slice the user clicked.</value>
        public Brush Outline { get { return Brush.FromBrush( this.Implementation.Outline ); } }

        #endregion Outline
        #region Radius

        /// <summary>
        /// Gets the length in pixels from the Origin property to the edges of the morphing radial slice.
        /// </summary>
        /// <remarks>
        /// This property defines the size of the morphing radial slice when rendered.
        /// </remarks>
        public double Radius { get { return this.Implementation.Radius; } }

        #endregion Radius
        #region StartAngle

        /// <summary>
        /// Gets the angle in degrees, divergent from zero in a clockwise direction, which defines the starting location of the morphing radial slice.
        /// </summary>
        /// <value>The angle in degrees from zero in a clockwise direction that defines the morphing slice's starting point.</value>
        public double StartAngle { get { return this.Implementation.StartAngle; } }

        #endregion StartAngle

        #endregion Properties
        #region Base class overrides

        /// <summary>
        /// Lets the runtime map this wrapper back to the engine's click args.
        /// </summary>
        object Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        #endregion 

    }
}
