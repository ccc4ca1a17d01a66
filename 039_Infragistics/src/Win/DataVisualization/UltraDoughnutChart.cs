using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Portable.Internal;
using Infragistics.Portable.Runtime;
using Infragistics.Portable.Interop;
using Infragistics.Controls.Charts;
using Infragistics.Shared;
using Infragistics.Controls.Charts.Util;
using Infragistics.Portable.Collections;
using System.Drawing.Design;
using Infragistics.Portable.Annotations;
using Infragistics.Portable.Drawing;
using Infragistics.Portable.DataVisualization;
using Infragistics.Portable.DataVisualization.Events.Events;
using Infragistics.Portable.Charts.VisualData;
using Infragistics.Win.DataVisualization.Design;
using Infragistics.Portable.Utils;

namespace Infragistics.Win.DataVisualization
{
	/// <summary>
	/// This is a doughnut chart that can be configured with settings for transition effects, its axes’ range values, the representation and appearance of its visual elements, and settings related to its underlying data source.
	/// </summary>
    [ToolboxBitmap(typeof(UltraDoughnutChart), "ToolboxBitmaps.CLR4.UltraDoughnutChart.png")]
    [Designer("Infragistics.Win.DataVisualization.Design.DVBaseControlDesigner, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb")]
    [ToolboxItem(true)]
    [DefaultProperty("Series")]
    [DefaultEvent("SliceClick")]
    [LicenseProviderAttribute(typeof(UltraLicenseProvider))]
    [UltraLicense("UltraDoughnutChart")]
    public class UltraDoughnutChart : DVBaseControl, ISupportInitialize, Infragistics.Controls.Charts.ILegendOwner, IWidgetExternalObject, IUltraLicensedComponent
    {
        #region Members

        /// <summary>
        /// Series for doughnut chart.
        /// </summary>
        private RingSeriesCollection series;

        /// <summary>
        /// Set by BeginInit and cleared by EndInit; read through IsInitializing. It is not a
        /// counter, so nested BeginInit/EndInit pairs end initialization at the first EndInit.
        /// </summary>
        private bool isInitializing;

        /// <summary>
        /// Created lazily by the SelectedStyle getter. It stays null until read or assigned, so
        /// ShouldSerializeSelectedStyle reports false for a chart whose style was never touched.
        /// </summary>
        private Style selectedStyle;

        private UltraLicense license;

        #endregion //Members

        /// <summary>
        /// The engine chart this control wraps. It is fixed at construction, and every public
        /// property below simply forwards to it.
        /// </summary>
        internal readonly XamDoughnutChart _implementation;

		/// <summary>
        /// Gets or sets the in widget appearance settings for a slice when its currently selected.
		/// </summary>
        /// <remarks>
        /// <para class="body">
        /// Set this property to an <see cref="Infragistics.Win.DataVisualization.Style"/> to refer to the in widget appearance settings for a slice when its currently selected. 
        /// </para>
		/// </remarks>
		[LocalizedDescription("LD_UltraDoughnutChart_P_SelectedStyle")]
        [LocalizedCategory("LC_Appearance")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Style SelectedStyle
		{
			get
			{
                // The first read creates an empty Style and subscribes to it, so the getter never
                // returns null. Creating it here does not push it to the engine; only the setter
                // and later property changes do.
                if (this.selectedStyle == null)
                {
                    this.selectedStyle = new Style();
                    this.selectedStyle.PropertyChanged += new PropertyChangedEventHandler(this.SelectedStyle_PropertyChanged);
                }

				return this.selectedStyle;
			}
			set
			{
				// Assigning the same instance again is a no-op, so the handler is never subscribed
				// twice.
				if (this.selectedStyle != value)
				{
					// Unhook the old style before replacing it. Otherwise edits to a style no
					// longer in use would still overwrite the engine's selected style.
					if (this.selectedStyle != null)
						this.selectedStyle.PropertyChanged -= new PropertyChangedEventHandler(this.SelectedStyle_PropertyChanged);

					this.selectedStyle = value;

					// The engine gets a converted copy built by ToStyle, not this object. Later
					// edits reach the engine only through SelectedStyle_PropertyChanged.
					Implementation.SelectedStyle = this.selectedStyle == null ? null : this.selectedStyle.ToStyle();

					// Subscribe only after the engine has the new value, so a change raised during
					// the handoff cannot run against a stale field.
					if (value != null)
						this.selectedStyle.PropertyChanged += new PropertyChangedEventHandler(this.SelectedStyle_PropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the value of the <see cref="Infragistics.Win.DataVisualization.UltraDoughnutChart.SelectedStyle"/> property should be serialized
		/// at designtime, even if the current value is equivalent to the default value.  
		/// </summary>
        protected bool ShouldSerializeSelectedStyle()
        {
            // Serialized only when a style exists. Reading SelectedStyle in code creates one, and
            // after that it is serialized even when empty.
            return this.selectedStyle != null;
        }

		/// <summary>
		/// Helper method to reset this property.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSelectedStyle()
        {
            // Going through the setter unhooks the handler and clears the engine style. The next
            // read of SelectedStyle then makes a fresh empty Style.
            this.SelectedStyle = null;
        }


        /// <summary>
        /// Gets or sets the object that contains the series data for the chart.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// By configuring properties of the <see cref="DoughnutSeries"/> class, you can alter various aspects of your chart, including sizing, coloring, transition effects, and more. 
        /// </para>
        /// </remarks>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedDescription("LD_UltraDoughnutChart_P_Series")]
        [LocalizedCategory("LC_Collection")]
        public RingSeriesCollection Series
        {
            get
            {
                // The collection is created on first access and is given this chart as its owner.
                if (this.series == null)
                {
                    this.series = new RingSeriesCollection(this);
                }

                return this.series;
            }
        }

        /// <summary>
        /// Indicates whether the value of the <see cref="Infragistics.Win.DataVisualization.UltraDoughnutChart.Series"/> property should be serialized
        /// at designtime, even if the current value is equivalent to the default value.  
        /// </summary>
        protected bool ShouldSerializeSeries()
        {
            // An empty collection is treated as the default and is not written by the designer.
            return this.series != null && this.series.Count > 0;
        }

        /// <summary>
        /// Helper method to reset this property to its default value.
        /// </summary>
        public void ResetSeries()
        {
            // Clearing happens only when there are items, so an unused chart does not create an
            // empty collection just to clear it.
            if (this.ShouldSerializeSeries())
            {
                this.series.Clear();
            }
        }

        internal bool IsInitializing
        {
            get { return this.isInitializing; }
        }

        internal bool IsDesignMode
        {
            get { return this.DesignMode; }
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);

            // When the window handle appears, the proxy is resized to the real control size. The
            // size recorded at construction may have been the default before layout.
            if (Proxy != null)
			{
                this.Proxy.OnResize(this.Width, this.Height);
			}
        }

        protected override void Dispose( bool disposing )
        {
			// Remove the subscription so the style, which may be shared or outlive the chart, no
			// longer holds a reference to this control.
			if (this.selectedStyle != null)
			{
				this.selectedStyle.PropertyChanged -= new PropertyChangedEventHandler(this.SelectedStyle_PropertyChanged);
			}

			base.Dispose(disposing);
        }

        /// <summary>
        /// Gets or sets the font of text within the series.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Set this property to a <see cref="System.Drawing.Font"/> to specify the font of text within the series.
        /// </para>
        /// </remarks>
        [Browsable(false)]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public override System.Drawing.Font Font
		{
			get
			{
				return base.Font;
			}
			set
			{
				base.Font = value;
			}
		}

        /// <summary>
        /// Gets or sets the color of text within the series.
        /// </summary>
        /// <remarks> 
        /// <para class="body">
        /// Set this property to a <see cref="System.Drawing.Color"/> to specify the color of text within the series.
        /// </para>
        /// </remarks>
		[Browsable(false)]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public override System.Drawing.Color ForeColor
		{
			get
			{
				return base.ForeColor;
			}
			set
			{
				base.ForeColor = value;
			}
		}


		/// <summary>
		/// Signals the object that initialization has begun.
		/// </summary>
		public void BeginInit()
		{
			this.isInitializing = true;
		}

		/// <summary>
		/// Signals the object that initialization has ended.
		/// </summary>
		public void EndInit()
		{
			// The flag is cleared before notifying the series, so each series' OnEndInit sees the
			// chart as no longer initializing.
			this.isInitializing = false;

            // Reading Series here creates an empty collection if none exists; the loop then does
            // nothing.
            foreach (RingSeriesBase item in this.Series)
            {
                item.OnEndInit();
            }
		}

        /// <summary>
        /// Handles property changes in the selected slice style.
        /// </summary>
        private void SelectedStyle_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Any change to any property resends a whole fresh conversion to the engine. This
            // handler is attached only while selectedStyle is non-null.
            Implementation.SelectedStyle = this.selectedStyle.ToStyle();
        }

        /// <summary>
        /// Converts the engine's click arguments into the public type. The Series collection is
        /// passed so the arguments can refer to this chart's series. Nothing is allocated when
        /// there are no subscribers.
        /// </summary>
        private void OnSliceClick(object sender, Infragistics.Controls.Charts.SliceClickEventArgs e)
        {
            DoughnutSliceClickEventHandler handler = _sliceClick;
            // Copying the delegate to a local before the null check guards against a subscriber
            // being removed between the check and the call.
            if (handler != null)
            {
                DoughnutSliceClickEventArgs args = new DoughnutSliceClickEventArgs(e, this.Series);
                handler(this, args);
            }
        }

        /// <summary>
        /// Called when a [slice click].
        /// </summary>
        /// <param name="e">The <see cref="SliceClickEventArgs"/> instance containing the event data.</param>
        protected virtual void OnSliceClick(SliceClickEventArgs e)
        {

        }

        DoughnutSliceClickEventHandler _sliceClick;

        /// <summary>
        /// Occurs when a slice is clicked..
        /// </summary>
        [LocalizedDescription("LD_UltraDoughnutChart_E_SliceClick")]
        public event DoughnutSliceClickEventHandler SliceClick
        {
            add
            {
                // The engine event is subscribed only on the transition from no handlers to some,
                // so the engine holds at most one subscription whatever the subscriber count.
                var oldVal = _sliceClick;

                _sliceClick += value;

                if (_sliceClick != null && oldVal == null)
                {
                    Implementation.SliceClick += OnSliceClick;
                }
            }
            remove
            {
                var oldVal = _sliceClick;

                _sliceClick -= value;

                // Unsubscribe from the engine only when the last handler goes. Removing a handler
                // that was never added leaves the delegate unchanged, and the engine subscription
                // stays.
                if (_sliceClick == null && oldVal != null)
                {
                    Implementation.SliceClick -= OnSliceClick;
                }
            }
        }


        /// <summary>
        /// This field backs both HoleDimensionsChnaged and HoleDimensionsChanged. Handlers added
        /// through either name share one invocation list and one engine subscription.
        /// </summary>
        HoleDimensionsChangedEventHandler _holeDimensionsChanged;

        /// <summary>
        /// Occurs when hole dimensions has changed.
        /// </summary>
        [Obsolete("This event is obsolete. Use HoleDimensionsChanged, instead")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public event HoleDimensionsChangedEventHandler HoleDimensionsChnaged
        {
            add
            {
                // Same rule as SliceClick: the engine is subscribed only when the shared list goes
                // from empty to non-empty.
                var oldVal = _holeDimensionsChanged;

                _holeDimensionsChanged += value;

                if (_holeDimensionsChanged != null && oldVal == null)
                {
                    Implementation.HoleDimensionsChanged += OnHoleDimensionsChanged;
                }
            }
            remove
            {
                var oldVal = _holeDimensionsChanged;

                _holeDimensionsChanged -= value;

                if (_holeDimensionsChanged == null && oldVal != null)
                {
                    Implementation.HoleDimensionsChanged -= OnHoleDimensionsChanged;
                }
            }
        }



        public UltraDoughnutChart()
            : this(new Infragistics.Controls.Charts.XamDoughnutChart())
            
        {
      
        }

        internal UltraDoughnutChart(Infragistics.Controls.Charts.XamDoughnutChart impl)
        {
            try
            {
                // Licence validation. A missing licence file is swallowed, leaving license null,
                // so construction still continues.
                this.license = System.ComponentModel.LicenseManager.Validate(typeof(UltraDoughnutChart), this) as UltraLicense;
            }
            catch (System.IO.FileNotFoundException)
            {
            }

            // The engine is linked back to this control before OnCreateImplementation runs, so the
            // proxy setup below can rely on that link.
            this._implementation = (Infragistics.Controls.Charts.XamDoughnutChart)impl;
            this._implementation.ExternalObject = this;
            this.OnCreateImplementation();
            
        }



        /// <summary>
        /// This property indicates whether slices can be exploded by selecting them.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraDoughnutChart_P_AllowSliceExplosion")]
        public bool AllowSliceExplosion
        {
            get
            {
                return this.Implementation.AllowSliceExplosion;
            }
            set
            {
                this.Implementation.AllowSliceExplosion = value;
            }
        }
        /// <summary>
		/// Indicates whether the value of the <see cref="Infragistics.Win.DataVisualization.UltraDoughnutChart.AllowSliceExplosion"/> property should be serialized
		/// at designtime, even if the current value is equivalent to the default value.  
		/// </summary>
        protected bool ShouldSerializeAllowSliceExplosion()
        {
            // The default is true, so only a false value is serialized.
            return !AllowSliceExplosion;
        }

        /// <summary>
        /// Helper method to reset this property to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAllowSliceExplosion()
        {
            this.AllowSliceExplosion = true;
        }


        /// <summary>
        /// This property indicates whether slices can be individually selected. This helps the end user to select a data point from a slice of the pie.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraDoughnutChart_P_AllowSliceSelection")]
        public bool AllowSliceSelection
        {
            get
            {
                return this.Implementation.AllowSliceSelection;
            }
            set
            {
                this.Implementation.AllowSliceSelection = value;
            }
        }
        /// <summary>
		/// Indicates whether the value of the <see cref="Infragistics.Win.DataVisualization.UltraDoughnutChart.AllowSliceSelection"/> property should be serialized
		/// at designtime, even if the current value is equivalent to the default value.  
		/// </summary>
        protected bool ShouldSerializeAllowSliceSelection()
        {
            // The default is true, so only a false value is serialized.
            return !AllowSliceSelection;
        }

        /// <summary>
        /// Helper method to reset this property to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAllowSliceSelection()
        {
            this.AllowSliceSelection = true;
        }

        internal XamDoughnutChart Implementation
        {
            get
            {
                return this._implementation;
            }
        }


        /// <summary>
        /// This property sets the inner extent of the rings.
        /// </summary>
        /// <remarks>
        /// 	<para class="body"><b>InnerExtent type:</b> <i>double</i></para>
        /// 	<para class="body"><b>InnerExtent default value:</b> <i>40</i></para></remarks>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraDoughnutChart_P_InnerExtent")]
        public double InnerExtent
        {
            get
            {
                return this.Implementation.InnerExtent;
            }
            set
            {
                this.Implementation.InnerExtent = value;
            }
        }

        /// <summary>
		/// Indicates whether the value of the <see cref="Infragistics.Win.DataVisualization.UltraDoughnutChart.InnerExtent"/> property should be serialized
		/// at designtime, even if the current value is equivalent to the default value.  
		/// </summary>
        protected bool ShouldSerializeInnerExtent()
        {
            // The default is 40. Any other value, including 40.0000001, is serialized because the
            // comparison is exact.
            return !InnerExtent.Equals(40d);
        }

        /// <summary>
        /// Helper method to reset this property to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetInnerExtent()
        {
            this.InnerExtent = 40;
        }

        /// <summary>
        /// Determines whether the chart responds to mouse and touch interaction.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_UltraDoughnutChart_P_IsSurfaceInteractionDisabled")]
        public bool IsSurfaceInteractionDisabled
        {
            get
            {
                return this.Implementation.IsSurfaceInteractionDisabled;
            }
            set
            {
                this.Implementation.IsSurfaceInteractionDisabled = value;
            }
        }

        /// <summary>
		/// Indicates whether the value of the <see cref="Infragistics.Win.DataVisualization.UltraDoughnutChart.IsSurfaceInteractionDisabled"/> property should be serialized
		/// at designtime, even if the current value is equivalent to the default value.  
		/// </summary>
        protected bool ShouldSerializeIsSurfaceInteractionDisabled()
        {
            // The default is false, so only true is serialized.
            return IsSurfaceInteractionDisabled;
        }

        /// <summary>
        /// Helper method to reset this property to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsSurfaceInteractionDisabled()
        {
            this.IsSurfaceInteractionDisabled = false;
        }

        object IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        /// <summary>
        /// Gets the doughnut chart's visual data.
        /// </summary>
        /// <returns>Doughnut chart's visual data</returns>
        public DoughnutChartVisualData ExportVisualData()
        {
            return this.Implementation.ExportVisualData();
        }

        /// <summary>
        /// Flushes the chart.
        /// </summary>
        public void Flush()
        {
            this.Implementation.Flush();
        }

        /// <summary>
        /// Gets the coordinates of the doughnut chart’s center.
        /// </summary>
        /// <returns>The coordinates of the doughnut chart’s center.</returns>
        public Point GetCenterCoordinates()
        {
            return DVAPIConverters.ConvertPoint(this.Implementation.GetCenterCoordinates());
        }

        /// <summary>
        /// Gets the radius of the chart hole.
        /// </summary>
        /// <returns>The radius of the chart hole.</returns>
        public double GetHoleRadius()
        {
            return this.Implementation.GetHoleRadius();
        }


        private void OnCreateImplementation()
        {

            // BackColor is set before the proxy exists, so the proxy is created against a white
            // background.
            this.BackColor = Color.White;
            // The proxy must exist and be sized before ProvideContainer hands it to the engine.
            this.Proxy = new GDIComponentProxy(this);
            this.Proxy.OnResize(this.Width, this.Height);
            this.Implementation.ProvideContainer(this.Proxy);


            // This is a process-wide static. It is set only when empty, so the first chart created
            // installs the converter and later charts or other hosts keep whatever is already
            // there.
            if (Infragistics.Controls.Charts.DataContextExternalConversions.Implementation == null)
            {
                Infragistics.Controls.Charts.DataContextExternalConversions.Implementation = new WFChartExternalConversions();
            }

        }

        /// <summary>
        /// Resets properties to their default values.
        /// </summary>
        public virtual void Reset()
        {
            // SelectedStyle and Series are not reset here; only these four engine-backed
            // properties are.
            this.ResetAllowSliceExplosion();
            this.ResetAllowSliceSelection();
            this.ResetInnerExtent();
            this.ResetIsSurfaceInteractionDisabled();
        }

        private void OnHoleDimensionsChanged(object sender, Infragistics.Controls.Charts.HoleDimensionsChangedEventArgs e)
        {
            // The engine's arguments are mapped to the public type through WidgetUtilities before
            // subscribers see them.
            OnHoleDimensionsChanged((HoleDimensionsChangedEventArgs)WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Called when [hole dimensions changed].
        /// </summary>
        /// <param name="e">The <see cref="Infragistics.Win.DataVisualization.HoleDimensionsChangedEventArgs"/> instance containing the event data.</param>
        protected virtual void OnHoleDimensionsChanged(HoleDimensionsChangedEventArgs e)
        {
            HoleDimensionsChangedEventHandler handler = _holeDimensionsChanged;
            if (handler != null)
            {
                handler(this, e);
            }
        }

        /// <summary>
        /// Occurs when hole dimensions has changed.
        /// </summary>
        [LocalizedDescription("LD_UltraDoughnutChart_E_HoleDimensionsChanged")]
        public event HoleDimensionsChangedEventHandler HoleDimensionsChanged
        {
            add
            {
                var oldVal = _holeDimensionsChanged;

                _holeDimensionsChanged += value;

                if (_holeDimensionsChanged != null && oldVal == null)
                {
                    // The shared field means adding a handler here after one was added through
                    // HoleDimensionsChnaged does not subscribe to the engine a second time.
                    Implementation.HoleDimensionsChanged += OnHoleDimensionsChanged;
                }
            }
            remove
            {
                var oldVal = _holeDimensionsChanged;

                _holeDimensionsChanged -= value;

                if (_holeDimensionsChanged == null && oldVal != null)
                {
                    Implementation.HoleDimensionsChanged -= OnHoleDimensionsChanged;
                }
            }
        }



        /// <summary>
        /// Invokes the 'About' dialog of the control
        /// </summary>
        /// <remarks>
        /// <para class="note">
        /// It is intended that this property be exposed to a development environment with the browsable attribute set to true 
        /// so that developers can invoke the About dialog from a design time experience. For example, a UI designer might 
        /// include an attribute like this on their control: 
        /// <br></br>
        /// [System.ComponentModel.DesignOnly(true), System.ComponentModel.Browsable(true)]
        /// </para>
        /// </remarks>
        [System.ComponentModel.DesignOnly(true)]
        [LocalizedDescription("LD_UltraDoughnutChart_P_About")]
        [LocalizedCategory("LC_Design")]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.ParenthesizePropertyName(true)]
        [Editor(typeof(AboutDialogEditor), typeof(UITypeEditor))]
        public object About { get { return null; } }

        #region IUltraLicensedComponent Members

        #region UltraLicense

        UltraLicense IUltraLicensedComponent.License
        {
            get { return this.license; }
        }

        #endregion // UltraLicense

        #endregion // IUltraLicensedComponent Members

        /// <summary>
        /// Implemented explicitly so the legend owner name is the control's Name.
        /// </summary>
        string Infragistics.Controls.Charts.ILegendOwner.Name
        {
            get { return this.Name; }
        }
    }
}
