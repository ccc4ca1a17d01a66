using System;
using System.ComponentModel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Allows you to alter a series' appearance without changing the state of the series.
    /// </summary>
    /// <seealso cref="SeriesLayerCollection"/>
    /// <seealso cref="SeriesLayerPropertyOverlay"/>
    public
		class SeriesLayer:
		IWidgetExternalObject
    {
        #region Members

        internal readonly Infragistics.Controls.Charts.SeriesLayer _implementation;
        /// <summary>
        /// Unlike the other events in these wrappers, this one is never wired to an engine event;
        /// it fires only through OnPropertyChanged.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;

        #endregion // Members

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the SeriesLayer class.
        /// </summary>
        public
            SeriesLayer()
            : this(new Infragistics.Controls.Charts.SeriesLayer())
        {
        }

        internal
		SeriesLayer(Infragistics.Controls.Charts.SeriesLayer impl)
        {
            _implementation = impl;
            // The back-link lets WidgetUtilities.ToExternalObject return this same wrapper for the
            // engine layer.
            _implementation.ExternalObject = this;
        }

        #endregion // Constructor		

		#region Properties

		#region Internal

		internal Infragistics.Controls.Charts.SeriesLayer Implementation { get { return _implementation; } }

		#endregion // Internal

		#region Public

		#region PropertyOverlays
		/// <summary>
		/// Gets the <see cref="SeriesLayerPropertyOverlayCollection"/> associated with this series layer.
		/// </summary>
		[JsonAPITreatAsCollection]
		public SeriesLayerPropertyOverlayCollection PropertyOverlays
		{
			get
			{
				// The overlay collection wrapper is resolved from the engine collection each time,
				// not cached here.
				return (SeriesLayerPropertyOverlayCollection)WidgetUtilities.ToExternalObject(this.Implementation.PropertyOverlays);
			}
		}
		#endregion // PropertyOverlays

		#region TransitionOutIsInProgress
		/// <summary>
		/// Indicates whether a transition out is currently being played or has been played since the last time <see cref="PlayTransitionIn"/> was called.
		/// </summary>
		/// <see cref="PlayTransitionOutAndRemove"/>
		public bool TransitionOutIsInProgress
		{
			get
			{
				return this.Implementation.TransitionOutIsInProgress;
			}
		}
		#endregion // TransitionOutIsInProgress

		#region ZIndex
		/// <summary>
		/// Gets/sets the index of the layer within the plot area.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// The ZIndex applies to the series layer as a whole and the individual series are not
		/// taken into account.
		/// </p>
		/// </remarks>
		/// <seealso cref="ZIndex"/>
		public double ZIndex
		{
			get
			{
				return this.Implementation.ZIndex;
			}
			set
			{
				this.Implementation.ZIndex = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="SeriesLayer.ZIndex"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// True if the <see cref="SeriesLayer.ZIndex"/> property has been set; 
		/// otherwise, false.
		/// </returns>
		protected bool ShouldSerializeZIndex()
		{
			// Zero is the default, so a layer is persisted only when its ZIndex differs from zero.
			return !this.ZIndex.Equals(0d);
		}

		/// <summary>
		/// Resets the <see cref="ZIndex"/> property to its default value.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetZIndex()
		{
			this.ZIndex = 0;
		}
		#endregion // ZIndex

		#endregion // Public
		#endregion // Properties

		#region Methods

		#region Public

		#region PlayTransitionIn
		/// <summary>
		/// Resets the layer back to the pre-transition out state and then plays the transition in.
		/// </summary>
		/// <seealso cref="TransitionOutIsInProgress"/>
		/// <seealso cref="PlayTransitionOutAndRemove"/>
		public void PlayTransitionIn()
		{
			this.Implementation.PlayTransitionIn();
		}
		#endregion // PlayTransitionIn

		#region PlayTransitionOutAndRemove
		/// <summary>
		/// Plays the transition out and then removes the layer from the chart's series layers collection.
		/// </summary>
		/// <seealso cref="TransitionOutIsInProgress"/>
		/// <seealso cref="PlayTransitionIn"/>
		public void PlayTransitionOutAndRemove()
		{
			this.Implementation.PlayTransitionOutAndRemove();
		}
		#endregion // PlayTransitionOutAndRemove

		#region Reset
		/// <summary>
		/// Resets the layer details back to default.
        /// </summary>
		public virtual void Reset()
		{
            // ZIndex is the only state this wrapper resets; subclasses that add state override
            // this method.
            this.ResetZIndex();
        }
        #endregion // Reset

        #endregion // Public

        #region Protected

        #region OnPropertyChanged

        /// <summary>
        /// Raises the PropertyChanged event.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copied to a local so a handler removed concurrently cannot cause a null call.
            PropertyChangedEventHandler evt = this._propertyChanged;

            if (evt != null)
                evt(this, new PropertyChangedEventArgs(propertyName));
        }
        #endregion // OnPropertyChanged

        #endregion // Protected

        #endregion // Methods

        #region Events

        /// <summary>
        /// Occurs when a specified property has changed.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                this._propertyChanged += value;
            }
            remove
            {
                this._propertyChanged -= value;
            }
        }

        #endregion

		#region IWidgetExternalObject Members

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion

	}
}
