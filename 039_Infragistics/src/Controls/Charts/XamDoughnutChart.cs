/*
 * Displays one or more ring series as concentric doughnut rings and keeps them in sync with the
 * series collection, the chart-level settings and the viewport size. When the Series collection
 * changes, departed series are detached from the view, PrepareRingCollection flattens the rings of
 * every series into one indexed list, and RenderChart lays them out and draws them. RenderChart
 * works in a fixed order: ring geometry is computed from the viewport first, then series and arcs
 * are rendered, the center presenter is sized into the hole, and the view is updated last. Each
 * property change goes through RaisePropertyChanged, whose PropertyUpdated event feeds
 * PropertyUpdatedOverride, which pushes the selected style, the selection and explosion flags and
 * the pixel scaling ratio down to series and arcs. The view is created in the constructor and is
 * shared by nearly every method, which reads it without a null check.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using Point = Infragistics.Portable.Point;
using Size = Infragistics.Portable.Size;
using Rect = Infragistics.Portable.Rect;
using DeviceUtils = Infragistics.Portable.DeviceUtils;
using DataTemplate = Infragistics.Portable.Components.Data.DataTemplate;
using Infragistics.Portable.Runtime;
using Infragistics.Portable.Components;
using Infragistics.Portable.Components.UI;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Represents a visual control that supports the display of one or more sets of data using doughnut charts
	/// </summary>
	[Infragistics.Portable.Runtime.MainWidget("DoughnutChart")]
	[Infragistics.Portable.Runtime.WidgetModule("DoughnutChart")]
	[Infragistics.Portable.Runtime.Widget("DoughnutChart")]
	[Infragistics.Portable.Runtime.WFWidget("UltraDoughnutChart", IsLicensed = true)]
	[Infragistics.Portable.Runtime.XamAndroidWidget("DoughnutChartView")]
	[Infragistics.Portable.Runtime.XamiOSWidget("DoughnutChartView")]
	[Infragistics.Portable.Runtime.XamWrapperWidget("XamDoughnutChart")]
	[Infragistics.Portable.Runtime.UwpWidget("XamDoughnutChart")]
	[Infragistics.Portable.Runtime.WidgetElement]
	[Infragistics.Portable.Runtime.XamWrapper]
	[Infragistics.Portable.Runtime.WidgetDependencyProperty]
	[Infragistics.Portable.Runtime.WfWidgetDescription(true)]
	internal class XamDoughnutChart : Infragistics.Portable.Components.UI.Control, Infragistics.Portable.Runtime.IWidgetInternalObject, System.ComponentModel.INotifyPropertyChanged, Infragistics.Controls.Charts.ILegendOwner
	{
		/// <summary>
		/// Wrapper object for this chart; it is only read here, and the interface getter below
		/// falls back to a newly created wrapper when this is null.
		/// </summary>
		internal Infragistics.Win.DataVisualization.UltraDoughnutChart ExternalObject;

		#region Private members
		/// <summary>
		/// Stored so that one delegate instance is attached to PropertyUpdated; it unpacks
		/// PropertyUpdatedEventArgs into the four arguments PropertyUpdatedOverride takes.
		/// </summary>
		private readonly PropertyUpdatedEventHandler _propertyUpdatedOverride;

		/// <summary>
		/// These names are used both to register the dependency properties and to match change
		/// notifications in PropertyUpdatedOverride, so renaming one string changes both sides at
		/// once.
		/// </summary>
		internal const string AllowSliceSelectionPropertyName = "AllowSliceSelection";
		internal const string IsSurfaceInteractionDisabledPropertyName = "IsSurfaceInteractionDisabled";
		internal const string AllowSliceExplosionPropertyName = "AllowSliceExplosion";
		private const string ContentPresenterName = "ContentPresenter";
		internal const string InnerExtentPropertyName = "InnerExtent";
		internal const string SelectedStylePropertyName = "SelectedStyle";
		internal const string CenterDataPropertyName = "CenterData";
		internal const string CenterDataTemplatePropertyName = "CenterDataTemplate";
		internal const string PixelScalingRatioPropertyName = "PixelScalingRatio";
		internal const string ActualPixelScalingRatioPropertyName = "ActualPixelScalingRatio";

		/// <summary>
		/// Creates an instance of an external object for this native object.
		/// </summary>
		/// <returns>An instance of the external object.</returns>
		internal virtual Infragistics.Win.DataVisualization.UltraDoughnutChart CreateExternalObject()
		{
			return new Infragistics.Win.DataVisualization.UltraDoughnutChart(this);
		}

		/// <summary>
		/// Gets the external object created by this native object.
		/// </summary>
		/// <seealso cref="CreateExternalObject"/>
		object Infragistics.Portable.Runtime.IWidgetInternalObject.ExternalObject
		{
			get
			{
				// When no wrapper is held, a new one is created for this call and is not stored in
				// the field.
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}
		/// <summary>
		/// Defaults to true; the callback only raises notifications, and the new value reaches the
		/// arcs through PropertyUpdatedOverride.
		/// </summary>
		public static readonly Infragistics.Portable.Components.DependencyProperty AllowSliceSelectionProperty = Infragistics.Portable.Components.DependencyProperty.Register(AllowSliceSelectionPropertyName, typeof(bool), typeof(XamDoughnutChart), new Infragistics.Portable.Components.PropertyMetadata(true, (o, e) =>
		{
			var instance = o as global::Infragistics.Controls.Charts.XamDoughnutChart;
			instance.RaisePropertyChanged("AllowSliceSelection", e.OldValue, e.NewValue);

			;
		}));
		/// <summary>
		/// Defaults to false and only raises notifications; OnSliceClick checks the series'
		/// resolved value, not this property.
		/// </summary>
		public static readonly Infragistics.Portable.Components.DependencyProperty IsSurfaceInteractionDisabledProperty = Infragistics.Portable.Components.DependencyProperty.Register(IsSurfaceInteractionDisabledPropertyName, typeof(bool), typeof(XamDoughnutChart), new Infragistics.Portable.Components.PropertyMetadata(false, (o, e) =>
		{
			var instance = o as global::Infragistics.Controls.Charts.XamDoughnutChart;
			instance.RaisePropertyChanged("IsSurfaceInteractionDisabled", e.OldValue, e.NewValue);

			;
		}));
		/// <summary>
		/// Defaults to true; like selection, the value reaches the active arcs only through
		/// PropertyUpdatedOverride.
		/// </summary>
		public static readonly Infragistics.Portable.Components.DependencyProperty AllowSliceExplosionProperty = Infragistics.Portable.Components.DependencyProperty.Register(AllowSliceExplosionPropertyName, typeof(bool), typeof(XamDoughnutChart), new Infragistics.Portable.Components.PropertyMetadata(true, (o, e) =>
		{
			var instance = o as global::Infragistics.Controls.Charts.XamDoughnutChart;
			instance.RaisePropertyChanged("AllowSliceExplosion", e.OldValue, e.NewValue);

			;
		}));

		/// <summary>
		/// Created once and never replaced, so the CollectionChanged subscription made in the
		/// constructor stays valid for the chart's lifetime.
		/// </summary>
		private RingSeriesCollection _series = new RingSeriesCollection();
		[TSSuppressWidgetMember]
		[WFSuppressWidgetMember]
		[LogicalChildren]
		[JsonAPITreatAsCollection]
		[WidgetDependencyProperty(false)]
		[DontObfuscate]
		public RingSeriesCollection Series
		{
			get { return (RingSeriesCollection)_series; }
		}

		/// <summary>
		/// Any change to Series, whether add, remove, replace or reset, ends by rebuilding every
		/// ring and re-rendering the whole chart, so ring indices are always recomputed from
		/// scratch.
		/// </summary>
		private void Series_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			if (e.OldItems != null)
			{
				foreach (object o in e.OldItems)
				{
					// A series present in both the old and the new item lists, as in a move, keeps
					// its view; only series that actually left are cleared and removed.
					if (e.NewItems == null ||
						!e.NewItems.Contains(o))
					{
						RingSeriesBase ringSeries = (RingSeriesBase)o;

						ringSeries.ClearView();
						// remove the series from view
						this.View.RemoveSeries(ringSeries);
					}
				}
			}
			else if (e.Action == NotifyCollectionChangedAction.Reset)
			{
				View.OnSeriesReset();
			}


			// Rebuilding the rings also empties the selected and exploded slice collections.
			this.PrepareRingCollection();
			this.RenderChart();
		}

		#endregion
		/// <summary>
		/// XamDoughnutChart constructor.
		/// </summary>
		public XamDoughnutChart()
		{
			// The view must exist and be stored before anything else runs, because later members
			// dereference View; CreateView and OnViewCreated are virtual, so overrides run during
			// base construction.
			XamDoughnutChartView view = this.CreateView();
			this.OnViewCreated(view);
			view.OnInit();
			this.DefaultStyleKey = typeof(XamDoughnutChart);
			this._propertyUpdatedOverride = (object o, PropertyUpdatedEventArgs e) =>
			{
				PropertyUpdatedOverride(o, e.PropertyName, e.OldValue, e.NewValue);
			};
			// From here on every RaisePropertyChanged call also runs PropertyUpdatedOverride.
			PropertyUpdated += this._propertyUpdatedOverride;
			this.Series.CollectionChanged += Series_CollectionChanged;
		}

		/// <summary>
		/// Flat list of the rings of all series, in series order, rebuilt by PrepareRingCollection
		/// and laid out by PrepareRings.
		/// </summary>
		private RingCollection _rings = new RingCollection();
		/// <summary>
		/// Represents a collection of rings
		/// </summary>
		[TSSuppressWidgetMember]
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public RingCollection Rings
		{
			get
			{
				return _rings;
			}
		}

		/// <summary>
		/// Gets or sets whether the user is allowed to select slices
		/// </summary>
		[WidgetDefaultBoolean(true)]
		[WFWidgetCategoryAttribute("Behavior")]
		public bool AllowSliceSelection
		{
			get
			{
				return (bool)GetValue(AllowSliceSelectionProperty);
			}
			set
			{
				this.SetValue(AllowSliceSelectionProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets a value indicating whether user interaction with the View is supported.
		/// </summary>
		[WidgetDefaultBoolean(false)]
		[WFWidgetCategoryAttribute("Misc")]
		public bool IsSurfaceInteractionDisabled
		{
			get
			{
				return (bool)GetValue(IsSurfaceInteractionDisabledProperty);
			}
			set
			{
				this.SetValue(IsSurfaceInteractionDisabledProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets whether the doughnut slices can be exploded or not.
		/// </summary>
		[WidgetDefaultBoolean(true)]
		[WFWidgetCategoryAttribute("Behavior")]
		public bool AllowSliceExplosion
		{
			get
			{
				return (bool)GetValue(AllowSliceExplosionProperty);
			}
			set
			{
				this.SetValue(AllowSliceExplosionProperty, value);
			}
		}

		/// <summary>
		/// Defaults to 40, the hole radius as a percentage of the viewport half-size. Values below
		/// 0 or above 100 are not applied: the old value is written back through the property and
		/// the callback returns without rendering or notifying. For example, setting 120 while the
		/// value is 40 writes 40 back. A valid change re-renders before the notification is raised,
		/// so handlers see the new layout.
		/// </summary>
		public static readonly Infragistics.Portable.Components.DependencyProperty InnerExtentProperty = Infragistics.Portable.Components.DependencyProperty.Register(InnerExtentPropertyName, typeof(double), typeof(XamDoughnutChart), 
			new Infragistics.Portable.Components.PropertyMetadata(40.0, 
			(o, e) =>
			{
				Double newValue = (Double)e.NewValue;
				if (newValue < 0 || newValue > 100)
				{
					if (e.OldValue != null)
					{
						XamDoughnutChart chart = o as XamDoughnutChart;
						chart.InnerExtent = (Double)e.OldValue;
					}
					return;
				}
				XamDoughnutChart instance = o as XamDoughnutChart;
				instance.RenderChart();
				instance.RaisePropertyChanged("InnerExtent", e.OldValue, e.NewValue);
			}));

		/// <summary>
		/// Gets or sets the selected style that will be applied to each slice when a slice is selected.
		/// </summary>
		[WFSuppressWidgetMember]
		public Infragistics.Portable.Components.UI.Style SelectedStyle
		{
			get { return (Infragistics.Portable.Components.UI.Style)GetValue(SelectedStyleProperty); }
			set { this.SetValue(SelectedStyleProperty, value); }
		}
        /// <summary>
        /// Only notifies; PropertyUpdatedOverride then copies the style into each series'
        /// SelectedStyleResolved.
        /// </summary>
        public static readonly Infragistics.Portable.Components.DependencyProperty SelectedStyleProperty = Infragistics.Portable.Components.DependencyProperty.Register(SelectedStylePropertyName, typeof(Infragistics.Portable.Components.UI.Style), typeof(XamDoughnutChart),
            new Infragistics.Portable.Components.PropertyMetadata(null,
            (o, e) =>
            {
                var instance = o as XamDoughnutChart;
                instance.RaisePropertyChanged("SelectedStyle", e.OldValue, e.NewValue);

				;
            }));

		/// <summary>
		/// Gets or sets the data object for the data in the center of the doughnut chart
		/// </summary>
		[SuppressWidgetMember]
		public object CenterData
		{
			get { return (object)GetValue(CenterDataProperty); }
			set { this.SetValue(CenterDataProperty, value); }
		}
        /// <summary>
        /// Only raises notifications; the center content is not re-rendered here.
        /// </summary>
        public static readonly Infragistics.Portable.Components.DependencyProperty CenterDataProperty = Infragistics.Portable.Components.DependencyProperty.Register(CenterDataPropertyName, typeof(object), typeof(XamDoughnutChart),
            new Infragistics.Portable.Components.PropertyMetadata(null,
            (o, e) =>
            {
                var instance = o as XamDoughnutChart;
                instance.RaisePropertyChanged("CenterData", e.OldValue, e.NewValue);

				;
            }));

		/// <summary>
		/// Gets or sets the DataTemplate to use for displaying the CenterData
		/// </summary>
		[SuppressWidgetMember]
		public Infragistics.Portable.Components.Data.DataTemplate CenterDataTemplate
		{
			get { return (Infragistics.Portable.Components.Data.DataTemplate)GetValue(CenterDataTemplateProperty); }
			set { this.SetValue(CenterDataTemplateProperty, value); }
		}
	    public static readonly Infragistics.Portable.Components.DependencyProperty CenterDataTemplateProperty = Infragistics.Portable.Components.DependencyProperty.Register(CenterDataTemplatePropertyName, typeof(Infragistics.Portable.Components.Data.DataTemplate), typeof(XamDoughnutChart),
			new Infragistics.Portable.Components.PropertyMetadata(null,
			(o, e) =>
			{
				var instance = o as XamDoughnutChart;
				instance.RaisePropertyChanged("CenterDataTemplate", e.OldValue, e.NewValue);

				;
			}));

		/// <summary>
		/// UseForSelection tells this collection apart from the exploded one, which is created with
		/// the same attached flag but UseForSelection false.
		/// </summary>
		private SliceCollection _selectedSlices = new SliceCollection() {IsAttached = true, UseForSelection = true};
		/// <summary>
		/// Gets or sets a <see cref="Controls.Charts.SliceCollection"/> the slices that should be visually as selected
		/// </summary>
		[SuppressWidgetMember]
		public SliceCollection SelectedSlices
		{
			get
			{
				return _selectedSlices;
			}
			// The old collection is emptied and detached before the swap, then every slice already
			// in the new collection is marked selected. The new value must not be null, because
			// its flags are set without a check.
			set
			{
				_selectedSlices.Clear();
				_selectedSlices.IsAttached = false;
				_selectedSlices = value;
				_selectedSlices.IsAttached = true;
				_selectedSlices.UseForSelection = true;
				for (var i = 0; i < _selectedSlices.Count; i++ )
				{
					_selectedSlices[i].Slice.IsSelected = true;
				}
			}
		}

		/// <summary>
		/// Tracks exploded slices; PrepareRingCollection empties it whenever the series change.
		/// </summary>
		private SliceCollection _explodedSlices = new SliceCollection(){IsAttached = true, UseForSelection = false};
		/// <summary>
		/// Gets or sets a <see cref="Controls.Charts.SliceCollection"/> of the exploded slices
		/// </summary>
		[SuppressWidgetMember]
		public SliceCollection ExplodedSlices
		{
			get
			{
				return _explodedSlices;
			}
			// Same swap as SelectedSlices, except each slice in the new collection is marked
			// exploded instead of selected.
			set
			{
				_explodedSlices.Clear();
				_explodedSlices.IsAttached = false;
				_explodedSlices = value;
				_explodedSlices.IsAttached = true;
				_explodedSlices.UseForSelection = false;

				for (var i = 0; i < _explodedSlices.Count; i++)
				{
					_explodedSlices[i].Slice.IsExploded = true;
				}
			}
		}
		/// <summary>
		/// Gets or sets the as a percentual extend off the hole in the amount of its diameter.
		/// </summary>
		[WidgetDefaultNumber(40.0000)]
		[WFWidgetCategoryAttribute("Behavior")]
		public double InnerExtent
		{
			get
			{
				return (double)GetValue(InnerExtentProperty);
			}
			set
			{
				this.SetValue(InnerExtentProperty, value);
			}
		}

		/// <summary>
		/// NaN by default; the setter raises a change on every assignment, even an equal one, so
		/// ActualPixelScalingRatio is recomputed each time.
		/// </summary>
		private double _pixelScalingRatio = double.NaN;
		/// <summary>
		/// Gets or sets the pixel scaling ratio. When it is <code>NaN</code>, a ratio of 1 is used.
		/// </summary>
		[WidgetDefaultNumber(Double.NaN)]
		[XamWPSuppressWidgetMember]
		[WFSuppressWidgetMember]
		public double PixelScalingRatio
		{
			get { return _pixelScalingRatio; }
			set
			{
				double oldValue = _pixelScalingRatio;
				_pixelScalingRatio = value;
				RaisePropertyChanged(PixelScalingRatioPropertyName, oldValue, _pixelScalingRatio);
			}
		}

		/// <summary>
		/// Every assignment raises a change, which pushes the value into each active arc through
		/// PropertyUpdatedOverride.
		/// </summary>
		private double _actualPixelScalingRatio = 1;
		/// <summary>
		/// Gets the pixel scaling ratio in effect: the clamped <see cref="PixelScalingRatio"/>, or 1 when that is <code>NaN</code>.
		/// </summary>
		[WidgetDefaultNumber(1)]
		[WFSuppressWidgetMember]
		public double ActualPixelScalingRatio
		{
			get { return _actualPixelScalingRatio; }
			internal set
			{
				double oldValue = _actualPixelScalingRatio;
				_actualPixelScalingRatio = value;
				RaisePropertyChanged(ActualPixelScalingRatioPropertyName, oldValue, _actualPixelScalingRatio);
			}
		}
		#region Other Properties

		/// <summary>
		/// Assigned once in OnViewCreated during construction.
		/// </summary>
		internal XamDoughnutChartView View
		{
			get;
			set;
		}

		#endregion //Other Properties

		#region Methods

		#region Public methods
		/// <summary>
		/// Destroys the XamDoughnutChart.
		/// </summary>
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		[TSSuppressWidgetMember]
		[DontObfuscate]
		public void Destroy()
		{
			// Passing null releases the host container; the rings list is left as it is.
			View.ProvideContainer(null);
			foreach (var item in Series)
			{
				item.ClearView();
			}
		}

		#endregion //Public methods

		#region Internal methods
		/// <summary>
		/// Records the selection state only by adding the slice to or removing it from
		/// SelectedSlices.
		/// </summary>
		protected internal virtual void SelectSlice(SliceItem slice, bool shouldSelect)
		{
			if (shouldSelect)
			{
				SelectedSlices.Add(slice);
			}
			else
			{
				SelectedSlices.Remove(slice);
			}
		}

		protected internal virtual void ExplodeSlice(SliceItem slice, bool explode)
		{
			if (explode)
			{
				ExplodedSlices.Add(slice);
			}
			else
			{
				ExplodedSlices.Remove(slice);
			}
		}

		#endregion

		#region overrides

		/// <summary>
		/// Reached through the PropertyUpdated event for every notification. Each branch pushes a
		/// chart-level value down; only the Active arcs of each ring are updated. The pixel ratio
		/// path is a chain: a PixelScalingRatio change sets ActualPixelScalingRatio, whose own
		/// notification re-enters here and updates the arcs.
		/// </summary>
		protected virtual void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
		{
			if (propertyName == XamDoughnutChart.SelectedStylePropertyName)
			{
				foreach (var series in this.Series)
				{
					series.SelectedStyleResolved = (Style)newValue;
				}
			}
			else if (propertyName == XamDoughnutChart.AllowSliceExplosionPropertyName)
			{
				for (var i = 0; i < _rings.Count; i++)
				{
					foreach (var arc in _rings[i].RingControl.Arcs.Active)
					{
						arc.AllowSliceExplosion = this.AllowSliceExplosion;
					}
				}
			}
			else if (propertyName == XamDoughnutChart.AllowSliceSelectionPropertyName)
			{
				for (var i = 0; i < _rings.Count; i++)
				{
					foreach (var arc in _rings[i].RingControl.Arcs.Active)
					{
						arc.AllowSliceSelection = this.AllowSliceSelection;
					}
				}
			}
			else if (propertyName == XamDoughnutChart.PixelScalingRatioPropertyName)
			{
				// A NaN ratio, the default, falls back to 1; any other value is used after
				// clamping.
				double scalingRatio = DeviceUtils.ClampPixelScalingRatio(PixelScalingRatio);

				if (double.IsNaN(scalingRatio))
				{
					ActualPixelScalingRatio = 1;
				}
				else
				{
					ActualPixelScalingRatio = scalingRatio;
				}
			}
			else if (propertyName == XamDoughnutChart.ActualPixelScalingRatioPropertyName)
			{
				foreach (var ring in this._rings)
				{
					foreach(var arc in ring.RingControl.Arcs.Active)
					{
						arc.ActualPixelScalingRatio = ActualPixelScalingRatio;
					}
				}
			}
		}

		/// <summary>
		/// Called from the constructor, so an override runs before the derived constructor body.
		/// </summary>
		internal virtual XamDoughnutChartView CreateView()
		{
			return new XamDoughnutChartView(this);
		}

		internal virtual void OnViewCreated(XamDoughnutChartView view)
		{
			this.View = view;
		}

		#region Rendering

		#region Methods

		/// <summary>
		/// The order matters: ring sizes and centers from PrepareRings must exist before arcs are
		/// rendered, and the center presenter is placed after the rings.
		/// </summary>
		internal void RenderChart()
		{
			this.PrepareRings();
			this.RenderSeries();
			this.RenderRings();
			this.PrepareCenterPresenter();
			this.View.UpdateView();
		}

		internal void RenderSeries()
		{
			foreach (var item in this.Series)
			{
				item.RenderSeries();
			}
		}

		/// <summary>
		/// Fits the center presenter into the hole. For a 400x300 viewport, min is 150; with
		/// InnerExtent 40 and a factor of 0.9 the value named diameter is 40*150/100*0.9 = 54,
		/// giving a 108x108 presenter at (146, 96).
		/// </summary>
		internal void PrepareCenterPresenter()
		{
			Rect rect = View.Viewport;
			if (rect.IsEmpty || rect.Width == 0 || rect.Height == 0)
			{
				return;
			}
			Point center = new Point(rect.Width / 2.0, rect.Height / 2.0);
			double min = Math.Min(rect.Width / 2.0, rect.Height / 2.0);

			// Used only when there are no series; otherwise the first series' RadiusFactor is
			// used, with NaN, infinite or negative values turned into 0 and values above 1 capped
			// at 1.
			double rectFactor = 0.9;
			if (this.Series.Count > 0)
			{
				rectFactor = this.Series[0].RadiusFactor;
				if (double.IsNaN(rectFactor) ||
					Double.IsInfinity(rectFactor) ||
					rectFactor < 0)
				{
					rectFactor = 0;
				}
				else if (rectFactor > 1)
				{
					rectFactor = 1;
				}
			}
			double diameter = InnerExtent * min / 100.0 * rectFactor;
			View.SetCenterPresenterSize(diameter * 2.0, diameter * 2.0);
			View.PositonCenterPresenter(center.X - diameter, center.Y - diameter);
		}

		/// <summary>
		/// If any ring reports that its arcs changed, the series view of every ring is told its
		/// size changed, not only the view of the ring that changed; a series with several rings
		/// gets one call per ring.
		/// </summary>
		internal void RenderRings()
		{
			bool refresh = false;
			foreach (var ring in this._rings)
			{
				if (ring.RenderArcs())
				{
					refresh = true;
				}
			}
			if (refresh)
			{
				foreach (var ring in this._rings)
				{
					ring.RingSeries.View.OnSizeChanged();
				}
			}
		}

		/// <summary>
		/// Lays the rings out as concentric ellipses filling the viewport, each ring one equal
		/// share of the space outside the hole.
		/// </summary>
		internal void PrepareRings()
		{
			Rect rect = this.View.Viewport;
			if (rect.IsEmpty || rect.Width == 0 || rect.Height == 0)
			{
				return;
			}
			Point center = new Point(rect.Width / 2.0, rect.Height / 2.0);
			double min = Math.Min(rect.Width / 2.0, rect.Height / 2.0);
			double max = Math.Max(rect.Width / 2.0, rect.Height / 2.0);
			// Swaps min and max without a temporary, so that from here on min always holds half
			// the width and max half the height, whatever the aspect ratio.
			if (rect.Width > rect.Height)
			{
				min += max;
				max = min - max;
				min -= max;
			}

			// Horizontal and vertical ring thickness. With no rings this divides by zero, but the
			// loop below then never runs.
			double ringThickness = (100.0 - this.InnerExtent) / 100.0 * min / this._rings.Count;
			double ringSecondaryThickness = (100.0 - this.InnerExtent) / 100.0 * max / this._rings.Count;

			double currentHole = this.InnerExtent * min / 100.0;
			double currentSecondaryHole = this.InnerExtent * max / 100.0;
			// Starts at 1 so ring n's outer edge lies n thicknesses beyond the hole, and the last
			// ring reaches the viewport edge. For a 400x200 viewport with InnerExtent 40 and two
			// rings, the thicknesses are 60 and 30 and the holes 80 and 40. Ring 1 gets size
			// 280x140 at (60, 30); ring 2 gets 400x200 at (0, 0).
			int index = 1;
			foreach (var ring in this._rings)
			{
				double diameter = currentHole + ringThickness * index;
				double secondaryDiameter = currentSecondaryHole + ringSecondaryThickness * index;
				ring.RingBreadth = ringThickness;
				ring.ControlSize = new Size(diameter * 2, secondaryDiameter * 2);
				ring.Center = new Point(center.X - diameter, center.Y - secondaryDiameter);
				// InnerExtend is the ring's own hole as a percentage of its radius, and
				// RadiusPercentage is half the width over the ring's horizontal radius. In the
				// example above, ring 1 gets about 57.1 and 1.43, and ring 2 gets 70 and 1.
				ring.InnerExtend = 100.0 - (ringThickness / diameter * 100.0);
				ring.RadiusPercentage = (min / diameter);
				ring.PrepareArcs();
				index++;
			}
		}

		/// <summary>
		/// Clears the selections and the old rings, then re-adds every series to the view with its
		/// Chart back-reference set.
		/// </summary>
		internal void PrepareRingCollection()
		{
			ExplodedSlices.Clear();
			SelectedSlices.Clear();

			this._rings.Clear();
			View.EnsureCenterPresenter();
			View.ClearSeries();
			int ringIndex = 0;
			for (int i = 0; i < this.Series.Count; i++)
			{
				RingSeriesBase series = this.Series[i];
				series.Chart = this;
				
				View.AddSeries(series);
				// Ring indices run on across series: if series A yields two rings and series B
				// one, their indices are 0, 1 and 2.
				foreach (Ring ring in series.AnalyzeRings())
				{
					ring.Owner = this;
					ring.Index = ringIndex;
					this._rings.Add(ring);
					ringIndex += 1;
				}
			}
		}

		
		#endregion
		#endregion

		#region Events
		[SuppressWidgetMember]
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

		[WFSuppressWidgetMember]
		public event SliceClickEventHandler SliceClick;

		[WFSuppressWidgetMember]
		internal void OnSliceClick(object sender, SliceClickEventArgs e)
		{
			// The sender must be an Arc, or the cast throws. Clicks are swallowed when the arc's
			// ring series resolves interaction as disabled.
			if (((Arc)sender).Ring.RingSeries.IsSurfaceInteractionDisabledResolved)
				return;

			if (SliceClick != null)
				SliceClick(sender, e);
		}
		#endregion
		/// <summary>
		/// Copies the viewport size into the control's own Width and Height, then re-renders the
		/// whole chart.
		/// </summary>
		protected internal virtual void OnSizeUpdated()
		{
			if (View != null)
			{
				this.Height = this.View.Viewport.Height;
				this.Width = this.View.Viewport.Width;
			}

			RenderChart();
		}

		[SuppressWidgetMember]
		public event PropertyUpdatedEventHandler PropertyUpdated;

		/// <summary>
		/// Raises both events even when the old and new values are equal; PropertyUpdated carries
		/// both values and drives PropertyUpdatedOverride.
		/// </summary>
		protected void RaisePropertyChanged(string name, object oldValue, object newValue)
		{
			if (this.PropertyChanged != null)
				PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(name));
			if (this.PropertyUpdated != null)
				PropertyUpdated(this, new PropertyUpdatedEventArgs(name, oldValue, newValue));
		}
		#endregion

		#region Internal methods

		/// <summary>
		/// Called just before this element is detached from the UI.
		/// </summary>
		[DontObfuscate]
		internal void OnDetachedFromUI()
		{
			// Unlike the property pushes, attach and detach reach both the active and the inactive
			// arcs of every ring.
			View.OnDetachedFromUI();

			for (int i = 0; i < _rings.Count; i++)
			{
				foreach (Arc significantElement in _rings[i].RingControl.Arcs.Active)
				{
					significantElement.OnDetachedFromUI();
				}

				foreach (Arc significantElement in _rings[i].RingControl.Arcs.Inactive)
				{
					significantElement.OnDetachedFromUI();
				}
			}
		}
		
		/// <summary>
		/// Called just after this element is attached to the UI.
		/// </summary>
		[DontObfuscate]
		internal void OnAttachedToUI()
		{
			View.OnAttachedToUI();

			for (int i = 0; i < _rings.Count; i++)
			{
				foreach (Arc significantElement in _rings[i].RingControl.Arcs.Active)
				{
					significantElement.OnAttachedToUI();
				}

				foreach (Arc significantElement in _rings[i].RingControl.Arcs.Inactive)
				{
					significantElement.OnAttachedToUI();
				}
			}
		}

		/// <summary>
		/// Passes the container that hosts the view.
		/// </summary>
		[DontObfuscate]
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public void ProvideContainer(object container)
		{
			View.ProvideContainer(container);
		}

		/// <summary>
		/// Signals that a resizing action has occurred.
		/// </summary>
		[DontObfuscate]
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public void NotifyResized()
		{
			// Only forwards the resize to the view.
			View.SizeUpdated();
		}

		public Point GetCenterCoordinates()
		{
			return View.CenterCoordinates;
		}

		public double GetHoleRadius()
		{
			return View.HoleRadius;
		}

		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public void Flush()
		{
			// Rings are obtained by calling AnalyzeRings on each series, not from the cached rings
			// list, and every arc reported by each ring control's view is flushed.
			RingSeriesCollection seriesCollection = this.Series;
			for (int i = 0; i < seriesCollection.Count; i++)
			{
				RingCollection rings = seriesCollection[i].AnalyzeRings();
				for (int j = 0; j < rings.Count; j++)
				{
					List<Arc> arcs = rings[j].RingControl.View.Arcs();
					for (int k = 0; k < arcs.Count; k++)
					{
						Arc arc = arcs[k];
						arc.Flush();
					}
				}
			}
		}
		#endregion
		#endregion

		public event HoleDimensionsChangedEventHandler HoleDimensionsChanged;

		/// <summary>
		/// Used to notify that the doughnut hole changed.
		/// </summary>
		internal void OnHoleDimensionsChanged()
		{
			if (this.HoleDimensionsChanged != null)
			{
				// Passes the center and hole radius currently reported by the view.
				this.HoleDimensionsChanged(this, new HoleDimensionsChangedEventArgs(GetCenterCoordinates(), GetHoleRadius()));
			}
		}

		/// <summary>
		/// Exports the element data to a structure containing information about positions and sizes of the child elements
		/// </summary>
		[TSSuppressWidgetMember]
		public Infragistics.Portable.Charts.VisualData.DoughnutChartVisualData ExportVisualData()
		{
			// The series list starts empty; the view adds its shapes, and the viewport is copied
			// as a rectangle.
			Infragistics.Portable.Charts.VisualData.DoughnutChartVisualData ret = new Infragistics.Portable.Charts.VisualData.DoughnutChartVisualData();
			ret.Series = new Infragistics.Portable.Charts.VisualData.RingSeriesVisualDataList();

			ret.Viewport = Infragistics.Portable.VisualData.RectData.FromRect(this.View.Viewport);

			this.View.ExportViewShapes(ret);

			return ret;
		}

		/// <summary>
		/// Lazily yields every series whose ItemsSource matches by PieChartBase.SourcesEqual;
		/// several series may share one source, and all of them are returned.
		/// </summary>
		private IEnumerable<RingSeriesBase> GetSeriesWithItemsSource(object source)
		{
			foreach (RingSeriesBase item in this.Series)
			{
				if (PieChartBase.SourcesEqual(source, item.ItemsSource))
					yield return item;
			}

			yield break;
		}


		/// <summary>
		/// Each Notify method forwards a change in a data source to every series bound to it; when
		/// no series matches, nothing happens.
		/// </summary>
		[JAVASuppressWidgetMember]
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public void NotifyInsertItem(object source_, int index, object newItem)
		{
			foreach (RingSeriesBase item in GetSeriesWithItemsSource(source_))
			{
				item.NotifyInsertItem(index, newItem);
			}
		}
		[JAVASuppressWidgetMember]
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public void NotifySetItem(object source_, int index, object oldItem, object newItem)
		{
			foreach (RingSeriesBase item in GetSeriesWithItemsSource(source_))
			{
				item.NotifySetItem(index, oldItem, newItem);
			}
		}
		[JAVASuppressWidgetMember]
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public void NotifyClearItems(object source_)
		{
			foreach (RingSeriesBase item in GetSeriesWithItemsSource(source_))
			{
				item.NotifyClearItems();
			}
		}
		[JAVASuppressWidgetMember]
		[WFSuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public void NotifyRemoveItem(object source_, int index, object oldItem)
		{
			foreach (RingSeriesBase item in GetSeriesWithItemsSource(source_))
			{
				item.NotifyRemoveItem(index, oldItem);
			}
		}

        /// <summary>
        /// Exposes the control's Name to the legend through the explicit interface member.
        /// </summary>
        string ILegendOwner.Name
        {
            get
            {
                return this.Name;
            }
        }
    }
}
