using System;
using System.ComponentModel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Abstract class that handles visualization of an irregularly spaced collection of X/Y pairs (ordered triples)
    /// </summary>
    public abstract class ScatterTriangulationSeries : Series
    {
        #region Members

        /// <summary>
        /// Holds only the handlers attached through the public TriangulationStatusChanged event;
        /// the engine's event is subscribed just while this list is non-empty.
        /// </summary>
        private Infragistics.Controls.Charts.TriangulationStatusEventHandler _triangulationStatusChanged;
        /// <summary>
        /// Cached wrapper for the engine's x-axis, filled lazily by the XAxis getter from the
        /// engine axis's ExternalObject.
        /// </summary>
        private NumericXAxis _xAxis;
        private NumericYAxis _yAxis;
        /// <summary>
        /// Axis id kept for when no XAxis object is set, so a persisted id can exist before the
        /// axis itself is resolved; Guid.Empty means none.
        /// </summary>
        private System.Guid _xAxisId = System.Guid.Empty;
        private System.Guid _yAxisId = System.Guid.Empty;

        #endregion // Members

        #region Constructor

        /// <summary>
        /// The engine series is supplied by the concrete subclass; this wrapper keeps no state of
        /// its own for the data paths and forwards them all to it.
        /// </summary>
        internal ScatterTriangulationSeries(Infragistics.Controls.Charts.ScatterTriangulationSeries impl)
            : base(impl)
        {
        }

        #endregion // Constructor

        #region Properties

        #region Internal

        /// <summary>
        /// Hides the base Implementation with the narrower engine type; the cast holds because the
        /// constructor only accepts a ScatterTriangulationSeries engine object.
        /// </summary>
        internal new Infragistics.Controls.Charts.ScatterTriangulationSeries Implementation { get { return (Infragistics.Controls.Charts.ScatterTriangulationSeries)_implementation; } }

        #endregion // Internal

        #region Public

        #region TrianglesSource
        /// <summary>
        /// Gets/sets the value of the collection or <see cref="ItemsSource"/> to use for the <see cref="TrianglesSource"/> property.
        /// </summary>
        [JsonAPITreatAsRef]
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_TrianglesSource")]
        public System.Collections.IEnumerable TrianglesSource
        {
            get
            {
                return this.Implementation.TrianglesSource;
            }
            set
            {
                this.Implementation.TrianglesSource = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="TrianglesSource"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="TrianglesSource"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeTrianglesSource()
        {
            // Null is the default, so only a set source is persisted.
            return this.TrianglesSource != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetTrianglesSource()
        {
            this.TrianglesSource = null;
        }
        #endregion

        #region TriangleVertexMemberPath1

        /// <summary>
        /// This is the data member path for the first vertex of each triangle.
        /// </summary>
        /// <seealso cref="TriangleVertexMemberPath2"/>
        /// <seealso cref="TriangleVertexMemberPath3"/>
        /// <seealso cref="TrianglesSource"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_TriangleVertexMemberPath1")]
        public string TriangleVertexMemberPath1
        {
            get
            {
                return this.Implementation.TriangleVertexMemberPath1;
            }
            set
            {
                this.Implementation.TriangleVertexMemberPath1 = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="TriangleVertexMemberPath1"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="TriangleVertexMemberPath1"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeTriangleVertexMemberPath1()
        {
            return this.TriangleVertexMemberPath1 != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetTriangleVertexMemberPath1()
        {
            this.TriangleVertexMemberPath1 = null;
        }
        #endregion

        #region TriangleVertexMemberPath2

        /// <summary>
        /// This is the data member path for the second vertex of each triangle.
        /// </summary>
        /// <seealso cref="TriangleVertexMemberPath1"/>
        /// <seealso cref="TriangleVertexMemberPath3"/>
        /// <seealso cref="TrianglesSource"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_TriangleVertexMemberPath2")]
        public string TriangleVertexMemberPath2
        {
            get
            {
                return this.Implementation.TriangleVertexMemberPath2;
            }
            set
            {
                this.Implementation.TriangleVertexMemberPath2 = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="TriangleVertexMemberPath2"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="TriangleVertexMemberPath2"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeTriangleVertexMemberPath2()
        {
            return this.TriangleVertexMemberPath2 != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetTriangleVertexMemberPath2()
        {
            this.TriangleVertexMemberPath2 = null;
        }
        #endregion

        #region TriangleVertexMemberPath3

        /// <summary>
        /// This is the data member path for the third vertex of each triangle.
        /// </summary>
        /// <seealso cref="TriangleVertexMemberPath1"/>
        /// <seealso cref="TriangleVertexMemberPath2"/>
        /// <seealso cref="TrianglesSource"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_TriangleVertexMemberPath3")]
        public string TriangleVertexMemberPath3
        {
            get
            {
                return this.Implementation.TriangleVertexMemberPath3;
            }
            set
            {
                this.Implementation.TriangleVertexMemberPath3 = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="TriangleVertexMemberPath3"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="TriangleVertexMemberPath3"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeTriangleVertexMemberPath3()
        {
            return this.TriangleVertexMemberPath3 != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetTriangleVertexMemberPath3()
        {
            this.TriangleVertexMemberPath3 = null;
        }
        #endregion

        #region XMemberAsLegendLabel

        /// <summary>
        /// Gets/sets the legend label used for the 'x' member.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_XMemberAsLegendLabel")]
        public string XMemberAsLegendLabel
        {
            get
            {
                return this.Implementation.XMemberAsLegendLabel;
            }
            set
            {
                this.Implementation.XMemberAsLegendLabel = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="XMemberAsLegendLabel"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="XMemberAsLegendLabel"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeXMemberAsLegendLabel()
        {
            return this.XMemberAsLegendLabel != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetXMemberAsLegendLabel()
        {
            this.XMemberAsLegendLabel = null;
        }
        #endregion

        #region XMemberAsLegendUnit

        /// <summary>
        /// Gets/sets the legend unit used for the 'x' member.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_XMemberAsLegendUnit")]
        public string XMemberAsLegendUnit
        {
            get
            {
                return this.Implementation.XMemberAsLegendUnit;
            }
            set
            {
                this.Implementation.XMemberAsLegendUnit = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="XMemberAsLegendUnit"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="XMemberAsLegendUnit"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeXMemberAsLegendUnit()
        {
            return this.XMemberAsLegendUnit != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetXMemberAsLegendUnit()
        {
            this.XMemberAsLegendUnit = null;
        }
        #endregion

        #region XMemberPath

        /// <summary>
        /// This is the data member path for the 'x' coordinate of each data point.
        /// </summary>
        /// <seealso cref="TrianglesSource"/>
        /// <seealso cref="YMemberPath"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_XMemberPath")]
        public string XMemberPath
        {
            get
            {
                return this.Implementation.XMemberPath;
            }
            set
            {
                this.Implementation.XMemberPath = value;
            }
        }

		/// <summary>
		/// Indicates whether the <see cref="XMemberPath"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// True if the <see cref="XMemberPath"/> property has been set; 
		/// otherwise, false.
		/// </returns>
		protected bool ShouldSerializeXMemberPath()
		{
			return this.XMemberPath != null;
		}

		/// <summary>
		/// Resets the property.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetXMemberPath()
		{
			this.XMemberPath = null;
		}
        #endregion

        #region YMemberAsLegendLabel

        /// <summary>
        /// Gets/sets the legend label used for the 'y' member.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_YMemberAsLegendLabel")]
        public string YMemberAsLegendLabel
        {
            get
            {
                return this.Implementation.YMemberAsLegendLabel;
            }
            set
            {
                this.Implementation.YMemberAsLegendLabel = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="YMemberAsLegendLabel"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="YMemberAsLegendLabel"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeYMemberAsLegendLabel()
        {
            return this.YMemberAsLegendLabel != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetYMemberAsLegendLabel()
        {
            this.YMemberAsLegendLabel = null;
        }
		#endregion

        #region YMemberAsLegendUnit

        /// <summary>
        /// Gets/sets the legend unit used for the 'y' member.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_YMemberAsLegendUnit")]
        public string YMemberAsLegendUnit
        {
            get
            {
                return this.Implementation.YMemberAsLegendUnit;
            }
            set
            {
                this.Implementation.YMemberAsLegendUnit = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="YMemberAsLegendUnit"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="YMemberAsLegendUnit"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeYMemberAsLegendUnit()
        {
            return this.YMemberAsLegendUnit != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetYMemberAsLegendUnit()
        {
            this.YMemberAsLegendUnit = null;
        }
		#endregion

        #region YMemberPath

        /// <summary>
        /// This is the data member path for the 'y' coordinate of each data point
        /// </summary>
        /// <seealso cref="TrianglesSource"/>
        /// <seealso cref="XMemberPath"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_ScatterTriangulationSeries_P_YMemberPath")]
        public string YMemberPath
        {
            get
            {
                return this.Implementation.YMemberPath;
            }
            set
            {
                this.Implementation.YMemberPath = value;
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="YMemberPath"/> property should be persisted.
        /// </summary>
        /// <returns>
        /// True if the <see cref="YMemberPath"/> property has been set; 
        /// otherwise, false.
        /// </returns>
        protected bool ShouldSerializeYMemberPath()
        {
            return this.YMemberPath != null;
        }

        /// <summary>
        /// Resets the property.
        /// </summary>
        [EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
        public void ResetYMemberPath()
        {
            this.YMemberPath = null;
        }
        #endregion

        #region XAxis

		/// <summary>
		/// Gets/sets the <see cref="NumericXAxis"/> the series should use when plotting against the x-axis.
		/// </summary>
		/// <seealso cref="XAxisId"/>
		/// <seealso cref="YAxis"/>
		/// <seealso cref="ResetXAxis"/>
		/// <seealso cref="ShouldSerializeXAxis"/>
		[System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[LocalizedDescription("LD_ScatterTriangulationSeries_P_XAxis")]
		[LocalizedCategory("LC_Behavior")]
		public NumericXAxis XAxis
		{
			get
			{
				// The wrapper is found again through the engine axis's ExternalObject, so an axis
				// assigned directly on the engine still shows up here; if that object is not a
				// NumericXAxis the result stays null and the lookup repeats on the next read.
				if (this._xAxis == null && this.Implementation.XAxis != null)
				{
					this._xAxis = this.Implementation.XAxis.ExternalObject as NumericXAxis;
				}

				return this._xAxis;
			}
			set
			{
				// The cache is written first so the getter reports the new value even while the
				// engine is being updated.
				this._xAxis = value;
				if (this._xAxis == null)
				{
					this.Implementation.XAxis = null;
					// Clearing the axis also clears the stored id, otherwise XAxisId would keep
					// naming an axis that is no longer used and would still be persisted.
					this._xAxisId = System.Guid.Empty;
				}
				else
				{
					// The engine receives the wrapped axis's own engine object, never the wrapper.
					this.Implementation.XAxis = this._xAxis.Implementation;
				}
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="XAxis"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// <c>true</c> if the <see cref="XAxis"/> property has been set; 
		/// otherwise, <c>false</c>.
		/// </returns>
		/// <seealso cref="XAxisId"/>
		/// <seealso cref="ResetXAxis"/>
		/// <seealso cref="ShouldSerializeYAxis"/>
		protected bool ShouldSerializeXAxis()
		{
			return this.XAxis != null;
		}

		/// <summary>
		/// Resets the <see cref="XAxis"/> property to its default value.
		/// </summary>
		/// <seealso cref="XAxis"/>
		/// <seealso cref="XAxisId"/>
		/// <seealso cref="ShouldSerializeXAxis"/>
		[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetXAxis()
		{
			this.XAxis = null;
		}
        #endregion

        #region YAxis

		/// <summary>
		/// Gets/sets the <see cref="NumericYAxis"/> the series should use when plotting against the y-axis.
		/// </summary>
		/// <seealso cref="YAxisId"/>
		/// <seealso cref="XAxis"/>
		/// <seealso cref="ResetYAxis"/>
		/// <seealso cref="ShouldSerializeYAxis"/>
		[System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[LocalizedDescription("LD_ScatterTriangulationSeries_P_YAxis")]
		[LocalizedCategory("LC_Behavior")]
		public NumericYAxis YAxis
		{
			get
			{
				// Same lazy lookup as XAxis: a null cache is refilled from the engine axis's
				// ExternalObject on every read until a NumericYAxis is found.
				if (this._yAxis == null && this.Implementation.YAxis != null)
				{
					this._yAxis = this.Implementation.YAxis.ExternalObject as NumericYAxis;
				}

				return this._yAxis;
			}
			set
			{
				this._yAxis = value;
				if (this._yAxis == null)
				{
					this.Implementation.YAxis = null;
					// Clearing the axis drops the stored id too, so no stale id is persisted.
					this._yAxisId = System.Guid.Empty;
				}
				else
				{
					this.Implementation.YAxis = this._yAxis.Implementation;
				}
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="YAxis"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// <c>true</c> if the <see cref="YAxis"/> property has been set; 
		/// otherwise, <c>false</c>.
		/// </returns>
		/// <seealso cref="YAxisId"/>
		/// <seealso cref="ResetYAxis"/>
		/// <seealso cref="ShouldSerializeXAxis"/>
		protected bool ShouldSerializeYAxis()
		{
			return this.YAxis != null;
		}

		/// <summary>
		/// Resets the <see cref="YAxis"/> property to its default value.
		/// </summary>
		/// <seealso cref="YAxis"/>
		/// <seealso cref="YAxisId"/>
		/// <seealso cref="ShouldSerializeYAxis"/>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetYAxis()
		{
			this.YAxis = null;
		}
        #endregion

        #region XAxisId

        /// <summary>
        /// Gets/sets the ID associated with the <see cref="XAxis"/>.
        /// </summary>
        /// <seealso cref="XAxis"/>
        /// <seealso cref="YAxisId"/>
        [Browsable(false)]
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public System.Guid XAxisId
		{
			get
			{
				// A live axis always wins over the stored id, so the setter's value is only seen
				// while XAxis is null.
				if (this.XAxis != null)
					return this.XAxis.Id;

				return this._xAxisId;
			}
			set
			{
				// Only the backing field changes; the engine axis is not looked up or replaced by
				// id here.
				this._xAxisId = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="XAxisId"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// <c>true</c> if the <see cref="XAxisId"/> property has been set; 
		/// otherwise, <c>false</c>.
		/// </returns>
		/// <seealso cref="XAxisId"/>
		/// <seealso cref="ResetXAxisId"/>
		/// <seealso cref="ShouldSerializeYAxisId"/>
		protected internal bool ShouldSerializeXAxisId()
		{
			// Compared as objects, which boxes both Guids but still compares their values.
			return !object.Equals(this.XAxisId, System.Guid.Empty);
		}

		/// <summary>
		/// Resets the <see cref="XAxisId"/> property to its default value.
		/// </summary>
		/// <seealso cref="XAxisId"/>
		/// <seealso cref="ShouldSerializeXAxisId"/>
		protected internal void ResetXAxisId()
		{
			this.XAxisId = System.Guid.Empty;
		}
        #endregion

        #region YAxisId

        /// <summary>
        /// Gets/sets the ID associated with the <see cref="YAxis"/>.
        /// </summary>
        /// <seealso cref="YAxis"/>
        /// <seealso cref="XAxisId"/>
        [Browsable(false)]
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public System.Guid YAxisId
		{
			get
			{
				// The axis's own Id takes precedence over the stored one whenever YAxis is set.
				if (this.YAxis != null)
					return this.YAxis.Id;

				return this._yAxisId;
			}
			set
			{
				this._yAxisId = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="YAxisId"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// <c>true</c> if the <see cref="YAxisId"/> property has been set; 
		/// otherwise, <c>false</c>.
		/// </returns>
		/// <seealso cref="YAxisId"/>
		/// <seealso cref="ResetYAxisId"/>
		/// <seealso cref="ShouldSerializeXAxisId"/>
		protected internal bool ShouldSerializeYAxisId()
		{
			return !object.Equals(this.YAxisId, System.Guid.Empty);
		}

		/// <summary>
		/// Resets the <see cref="YAxisId"/> property to its default value.
		/// </summary>
		/// <seealso cref="YAxisId"/>
		/// <seealso cref="ShouldSerializeYAxisId"/>
		protected internal void ResetYAxisId()
		{
			this.YAxisId = System.Guid.Empty;
		}
        #endregion

        #endregion // Public

        #endregion // Properties

        #region Methods

        #region Public

        #region Reset
        /// <summary>
        /// Resets the series properties back to their default values.
        /// </summary>
        public override void Reset()
        {
            // Each data property is cleared on the engine before the axes and the base series are
            // reset.
            this.ResetTrianglesSource();
            this.ResetTriangleVertexMemberPath1();
            this.ResetTriangleVertexMemberPath2();
            this.ResetTriangleVertexMemberPath3();
            this.ResetXMemberAsLegendLabel();
            this.ResetXMemberAsLegendUnit();
            this.ResetXMemberPath();
            this.ResetYMemberAsLegendLabel();
            this.ResetYMemberAsLegendUnit();
            this.ResetYMemberPath();
            // Axes and their ids are reset after the member paths and before the base reset runs.
            this.ResetInternal();
            base.Reset();
        }
        #endregion // Reset

        #endregion // Public

        #region Private

        #region ResetInternal
        private void ResetInternal()
        {
            this.ResetXAxis();
            this.ResetYAxis();
            // Run after ResetXAxis; resetting the axis already clears the id, and this also clears
            // an id set without an axis.
            this.ResetXAxisId();
            this.ResetYAxisId();
        }
        #endregion // ResetInternal

        #endregion // Private

        #region Protected

        #region OnTriangulationStatusChanged
        /// <summary>
        /// Raises the <see cref="TriangulationStatusChanged"/> event.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnTriangulationStatusChanged(Infragistics.Controls.Charts.TriangulationStatusEventArgs e)
        {
            // Copied to a local so a handler removed on another thread between the check and the
            // call cannot leave a null delegate.
            Infragistics.Controls.Charts.TriangulationStatusEventHandler evt = this._triangulationStatusChanged;

            if (evt != null)
                evt(this, e);
        }
        #endregion // OnTriangulationStatusChanged

        #endregion // Protected

        #endregion // Methods

        #region Events

        #region TriangulationStatusChanged

        /// <summary>
        /// This event is raised when the triangulation is about to occur and when it is complete. The triangulation may have failed as well.
        /// </summary>
        /// <see cref="TrianglesSource"/>
        /// <see cref="TriangleVertexMemberPath1"/>
        /// <see cref="TriangleVertexMemberPath2"/>
        /// <see cref="TriangleVertexMemberPath3"/>
        /// <see cref="XMemberPath"/>
        /// <see cref="YMemberPath"/>
        [LocalizedDescription("LD_ScatterTriangulationSeries_E_TriangulationStatusChanged")]
        public event Infragistics.Controls.Charts.TriangulationStatusEventHandler TriangulationStatusChanged
        {
            add
            {
                Infragistics.Controls.Charts.TriangulationStatusEventHandler oldEvent = this._triangulationStatusChanged;
                // The previous list is kept so the engine is subscribed only on the change from no
                // handlers to some, never once per handler.
                this._triangulationStatusChanged += value;

                // if it was null but we're now subscribing, we need to listen to the implementation's event now
                if (this._triangulationStatusChanged != null && oldEvent == null)
                    this.Implementation.TriangulationStatusChanged += this.OnTriangulationStatusChanged;
            }
            remove
            {
                Infragistics.Controls.Charts.TriangulationStatusEventHandler oldEvent = this._triangulationStatusChanged;
                // Unsubscribing from the engine happens only when the last handler is removed, so
                // the engine never holds this wrapper alive with no listeners.
                this._triangulationStatusChanged -= value;

                // if it wasn't null but is now, we need to unsubscribe from the implementation's event
                if (this._triangulationStatusChanged == null && oldEvent != null)
                    this.Implementation.TriangulationStatusChanged -= this.OnTriangulationStatusChanged;
            }
        }

        /// <summary>
        /// Adapts the engine's sender to this wrapper: the protected overload raises the event with
        /// this object as sender.
        /// </summary>
        private void OnTriangulationStatusChanged(object sender, Infragistics.Controls.Charts.TriangulationStatusEventArgs args)
        {
            this.OnTriangulationStatusChanged(args);
        }

        #endregion // TriangulationStatusChanged
        #endregion // Events
    }
}
