using System;
using System.Linq;

using Infragistics.Controls.Charts;

namespace Infragistics.Win.DataVisualization
{
	/// <summary>
	/// Provides data for the <see cref="RadialSlice.SliceClick" /> event.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class SliceEventArgs : EventArgs, Portable.Runtime.IWidgetExternalObject
	{
		#region Constructor

		/// <summary>
		/// Built only from the engine's own args; no public constructor exists, so instances come
		/// solely from slice events.
		/// </summary>
		internal SliceEventArgs(Controls.Charts.SliceEventArgs impl)
		{
			this._implementation = impl;
			// Links the internal args back to this wrapper so the runtime can return this instance
			// instead of wrapping it again.
			this._implementation.ExternalObject = this;
		}

		#endregion //Constructor
		#region Implementation

		/// <summary>
		/// Set once in the constructor; every property reads through it and never caches a copy.
		/// </summary>
		internal readonly Controls.Charts.SliceEventArgs _implementation;
		internal Controls.Charts.SliceEventArgs Implementation { get { return this._implementation; } }

		#endregion //Implementation

		#region Base class overrides

		/// <summary>
		/// Lets the widget runtime recover the internal args from this wrapper.
		/// </summary>
		object Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //Base class overrides

	    #region Properties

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

		#endregion //DataContext

		#region EndAngle

		/// <summary>
		/// Gets the angle in degrees, divergent from zero in a clockwise direction, which defines the ending location of the morphing radial slice.
		/// </summary>
		/// <value>The ending point of the slice defined as an angle in degrees from zero in a clockwise direction.</value>
		public double EndAngle { get { return this.Implementation.EndAngle; } }

		#endregion //EndAngle

		#region Fill

		/// <summary>
		/// Gets the fill color of the slice the user clicked.
		/// </summary>
		/// <value>An object used to specify the fill of the slice the user clicked.</value>
		public Brush Fill { get { return Brush.FromBrush(this.Implementation.Fill); } }

		#endregion //Fill

		#region Index

		/// <summary>
		/// Gets the index associated with the slice the user clicked.
		/// </summary>
		public int Index { get { return this.Implementation.Index; } }

		#endregion //Index

		#region IsExploded

		/// <summary>
		/// Gets or sets whether the slice the user clicked is exploded.
		/// </summary>
		public bool IsExploded { get { return this.Implementation.IsExploded; } set { this.Implementation.IsExploded = value; } }

		#endregion //IsExploded

		#region IsOthersSlice

		/// <summary>
		/// Gets whether the slice the user clicked is a consolidated <b>Others slice</b>.
		/// </summary>
		public bool IsOthersSlice { get { return this.Implementation.IsOthersSlice; } }

		#endregion //IsOthersSlice

		#region IsSelected

		/// <summary>
		/// Gets or sets whether the slice the user clicked is selected.
		/// </summary>
		public bool IsSelected { get { return this.Implementation.IsSelected; } set { this.Implementation.IsSelected = value; } }

		#endregion //IsSelected

		#region Origin

		/// <summary>
		/// Gets the center of the morphing radial slice.
		/// </summary>
		/// <value>The coordinate point that defines the origin or center of the morphing slice.</value>        
		public Point Origin { get { return DVAPIConverters.ConvertPoint(this.Implementation.Origin); } }

		#endregion //Origin

		#region Outline

		/// <summary>
		/// Gets the stroke color of the slice the user clicked.
		/// </summary>
		/// <value>An object used to specify the fill of the slice the user clicked.</value>
		public Brush Outline { get { return Brush.FromBrush(this.Implementation.Outline); } }

		#endregion //Outline

        #region BoundingRect

        /// <summary>
        /// Converts the engine's rectangle into the control's rectangle type on each read, so each
        /// call returns a fresh conversion of the current bounds.
        /// </summary>
        public Rectangle Bounds { get { return DVAPIConverters.ConvertRect(this.Implementation.Bounds); } }

        #endregion

        #region Position

        /// <summary>
        /// Gets the position in pixels of the created morphing radial slice.
        /// </summary>	
        /// <value>The coordinate point from where the created morphing slice is rendered.</value>
        /// <remarks>
        /// <para class="body">
        /// This property indicates the relative location of the intended morphing radial slice. This position is relative to the parent radial series.
	    /// The slice is rendered from this position unless the start angle and end angle are set with something other than zero which forces the location to be relative to its angles. 
        /// </para>
        /// </remarks>
        public Point Position { get { return DVAPIConverters.ConvertPoint(this.Implementation.Position); } }

        #endregion //Position

        #region Radius

        /// <summary>
        /// Gets the length in pixels from the Origin property to the edges of the morphing radial slice.
        /// </summary>
        /// <remarks>
        /// This property defines the size of the morphing radial slice when rendered.
        /// </remarks>
        public double Radius { get { return this.Implementation.Radius; } }

        #endregion //Radius

        #region StartAngle

        /// <summary>
        /// Gets the angle in degrees, divergent from zero in a clockwise direction, which defines the starting location of the morphing radial slice.
        /// </summary>
        /// <value>The angle in degrees from zero in a clockwise direction that defines the morphing slice's starting point.</value>
        public double StartAngle { get { return this.Implementation.StartAngle; } }

	    #endregion //StartAngle
	    #endregion //Properties
	}
}
