namespace Infragistics.Reveal.Controls.Maps
{
	using Infragistics.Reveal.Controls.Charts;
	using System.Runtime.CompilerServices;
	using System.Windows;
	using System.Windows.Controls;
	using System.Windows.Media;
	using Shapes = System.Windows.Shapes;

	/// <summary>
	/// Represents shape series plotted using geographic coordinates.
	/// </summary>
	[StyleTypedProperty(Property = nameof(ShapeStyle), StyleTargetType = typeof(Shapes.Path))]
	[WidgetModule("GeographicMap")]
	[TSWidgetIncludeDepends("Infragistics.Reveal.Controls.Charts.ScatterPolygonSeries")]
	[TSEmitModuleDefinitions("IgxScatterPolygonSeriesDynamicModule:igniteui-charts/igx-scatter-polygon-series-dynamic-module")]
	public class GeographicShapeSeries : GeographicShapeSeriesBase
	{
		#region constructor
		/// <summary>
		/// Initialize a new instance of the GeographicShapeSeries class.
		/// </summary>
		public GeographicShapeSeries()
		{
			// Looks up the default template by this concrete type, so a subclass that wants its
			// own template must set DefaultStyleKey again.
			this.DefaultStyleKey = typeof(GeographicShapeSeries);
		}

		/// <summary>
		/// These strings must equal the dependency property names, because PropertyUpdatedOverride
		/// and OnHostedSeriesPropertyUpdated match changes by name.
		/// </summary>
		internal const string ShapeStyleSelectorPropertyName = "ShapeStyleSelector";
		internal const string ShapeStylePropertyName = "ShapeStyle";
		internal const string MarkerTypePropertyName = "MarkerType";
		internal const string MarkerOutlineModePropertyName = "MarkerOutlineMode";
		internal const string MarkerFillModePropertyName = "MarkerFillMode";
		internal const string MarkerTemplatePropertyName = "MarkerTemplate";
		internal const string MarkerBrushPropertyName = "MarkerBrush";
		internal const string MarkerOutlinePropertyName = "MarkerOutline";
		internal const string MarkerStylePropertyName = "MarkerStyle";
		internal const string MarkerThicknessPropertyName = "MarkerThickness";
		internal const string MarkerCollisionAvoidancePropertyName = "MarkerCollisionAvoidance";
		/// <summary>
		/// The three Actual* names are also the names the hosted series raises in PropertyUpdated,
		/// which is how OnHostedSeriesPropertyUpdated recognises them.
		/// </summary>
		internal const string ActualMarkerTemplatePropertyName = "ActualMarkerTemplate";
		internal const string ActualMarkerBrushPropertyName = "ActualMarkerBrush";
		internal const string ActualMarkerOutlinePropertyName = "ActualMarkerOutline";

		#endregion

		#region Overrides

		/// <summary>
		/// Create a clone of this series
		/// </summary>
		protected override Series CreateCloneInstance()
		{
			// Returns a fresh, unconfigured instance; copying property values is left to the
			// caller of CreateCloneInstance.
			return new GeographicShapeSeries();
		}

		/// <summary>
		/// Returns whether this series type is associated with a polygon attribute.
		/// </summary>
		public override bool IsPolygon
		{
			// Always true: this series draws its data items as filled polygons.
			get { return true; }
		}

		/// <summary>
		/// Creates the view for this series.
		/// </summary>
		protected override SeriesView CreateView()
		{
			return new GeographicShapeSeriesView(this);
		}

		/// <summary>
		/// ShapeView is assigned in OnViewCreated rather than in an initializer, since it has to be
		/// the same instance the base created through CreateView.
		/// </summary>
		[TSSuppressSynthesizedInitializer]
		internal GeographicShapeSeriesView ShapeView { get; set; }

		/// <summary>
		/// OnViewCreated 
		/// </summary>
		protected override void OnViewCreated(SeriesView view)
		{
			base.OnViewCreated(view);

			// The cast assumes the view came from CreateView, which always makes a
			// GeographicShapeSeriesView.
			this.ShapeView = (GeographicShapeSeriesView)view;
		}

		/// <summary>
		/// Create the inner 'hosted' series. This is a shape series that is contained within the top level shape series. And all 
		/// of the data is sent from this top level shape series to the inner 'hosted' series.
		/// </summary>
		protected override Series CreateSeries()
		{
			// The inner series is always a ScatterPolygonSeries; the casts in
			// PropertyUpdatedOverride and the 'as' checks elsewhere depend on that. Subscribing
			// here, where the series is made, is what lets its resolved marker values flow back to
			// this layer.
			var s = new ScatterPolygonSeries() as Series;

			s.PropertyUpdated += this.OnHostedSeriesPropertyUpdated;

			return s;
		}

		/// <summary>
		/// Copies the marker look the hosted series settled on into this layer's Actual*
		/// properties, so readers see the resolved values rather than the raw inputs. Only the
		/// three Actual* names are handled; any other property change on the hosted series is
		/// ignored.
		/// </summary>
		private void OnHostedSeriesPropertyUpdated(object sender, PropertyUpdatedEventArgs e)
		{
			var hostedSeries = this.HostedSeries as ScatterPolygonSeries;

			// Events can arrive when HostedSeries is not a ScatterPolygonSeries or is not set yet;
			// nothing is copied then and the Actual* values keep what they last held.
			if (hostedSeries == null)
				return;

			// The hosted series raises the same property names as the constants on this class, so
			// a rename on either side silently stops the copy-back.
			if (e.PropertyName == GeographicShapeSeries.ActualMarkerTemplatePropertyName)
			{
				this.ActualMarkerTemplate = hostedSeries.ActualMarkerTemplate;
			}
			else if (e.PropertyName == GeographicShapeSeries.ActualMarkerOutlinePropertyName)
			{
				this.ActualMarkerOutline = hostedSeries.ActualMarkerOutline;
			}
			else if (e.PropertyName == GeographicShapeSeries.ActualMarkerBrushPropertyName)
			{
				this.ActualMarkerBrush = hostedSeries.ActualMarkerBrush;
			}
		}

		/// <summary>
		/// Gets or sets the StyleSelector to apply to the series shapes.
		/// </summary>
		[JsonAPITreatAsRef]
		[TSSuppressWidgetMember]
		public StyleSelector ShapeStyleSelector
		{
			get { return (StyleSelector)this.GetValue(ShapeStyleSelectorProperty); }
			set { this.SetValue(ShapeStyleSelectorProperty, value); }
		}

		/// <summary>
		/// Gets or sets the Style to apply to the series shapes.
		/// </summary>
		public Style ShapeStyle
		{
			get { return (Style)this.GetValue(ShapeStyleProperty); }
			set { this.SetValue(ShapeStyleProperty, value); }
		}

		/// <summary>
		/// Gets or sets the type of marker to render for each item in the series' data.
		/// </summary>
		[WidgetDefaultString("automatic")]
		public MarkerType MarkerType
		{
			get { return (MarkerType)this.GetValue(MarkerTypeProperty); }
			set { this.SetValue(MarkerTypeProperty, value); }
		}

		/// <summary>
		/// Gets or sets the outline mode of marker in the data series.
		/// </summary>
		[WidgetDefaultString("auto")]
		public MarkerOutlineMode MarkerOutlineMode
		{
			get { return (MarkerOutlineMode)this.GetValue(MarkerOutlineModeProperty); }
			set { this.SetValue(MarkerOutlineModeProperty, value); }
		}

		/// <summary>
		/// Gets or sets the fill mode of marker in the data series.
		/// </summary>
		[WidgetDefaultString("auto")]
		public MarkerFillMode MarkerFillMode
		{
			get { return (MarkerFillMode)this.GetValue(MarkerFillModeProperty); }
			set { this.SetValue(MarkerFillModeProperty, value); }
		}

		/// <summary>
		/// Gets or sets the template for custom marker display in the shape series.
		/// </summary>
		[WidgetDefaultString("none")]
		public DataTemplate MarkerTemplate
		{
			get { return (DataTemplate)this.GetValue(MarkerTemplateProperty); }
			set { this.SetValue(MarkerTemplateProperty, value); }
		}

		/// <summary>
		/// Gets or sets the value of the marker series' Brush property.
		/// </summary>
		public System.Windows.Media.Brush MarkerBrush
		{
			get { return (System.Windows.Media.Brush)this.GetValue(MarkerBrushProperty); }
			set { this.SetValue(MarkerBrushProperty, value); }
		}

		/// <summary>
		/// Gets or sets the Brush used for the outline of the markers.
		/// </summary>
		public System.Windows.Media.Brush MarkerOutline
		{
			get { return (System.Windows.Media.Brush)this.GetValue(MarkerOutlineProperty); }
			set { this.SetValue(MarkerOutlineProperty, value); }
		}

		/// <summary>
		/// Gets or sets the value of the marker series' MarkerStyle property.
		/// </summary>
		[SuppressWidgetMember]
		public Style MarkerStyle
		{
			get { return (Style)this.GetValue(MarkerStyleProperty); }
			set { this.SetValue(MarkerStyleProperty, value); }
		}

		/// <summary>
		/// Gets or sets the thickness of the marker outline.
		/// </summary>
		public double MarkerThickness
		{
			get { return (double)this.GetValue(MarkerThicknessProperty); }
			set { this.SetValue(MarkerThicknessProperty, value); }
		}

		/// <summary>
		/// Returns the value of the MarkerThickness property.
		/// </summary>
		protected override double GetActualMarkerThickness()
		{
			// MarkerThickness is used as-is, with no further resolution; its default is 2.0 passed
			// through DeviceUtils.ToPixelUnits.
			return this.MarkerThickness;
		}

		/// <summary>
		/// Returns the Brush to use for the markers, respecting the MarkerBrush property setting if explicitly set.
		/// </summary>
		public override Brush GetActualMarkerBrush()
		{
			// Returns the value copied from the hosted series, not MarkerBrush. It stays null (the
			// dependency property default) until the hosted series reports ActualMarkerBrush.
			return this.ActualMarkerBrush;
		}

		/// <summary>
		/// Returns the Brush to use for the outline of the markers, respecting the MarkerOutline property setting if explicitly set.
		/// </summary>
		public override Brush GetActualMarkerOutlineBrush()
		{
			// Like GetActualMarkerBrush, this reads the copied value; it is null until the hosted
			// series reports ActualMarkerOutline.
			return this.ActualMarkerOutline;
		}

		/// <summary>
		/// Returns the template to use for the markers, respecting the MarkerTemplate property setting if explicitly set.
		/// </summary>
		public override DataTemplate GetActualMarkerTemplate()
		{
			// Returns the copied template, which is null until the hosted series reports
			// ActualMarkerTemplate.
			return this.ActualMarkerTemplate;
		}

		/// <summary>
		/// Returns the name of the marker type that should be used to render the marker for this series.
		/// </summary>
		public override string GetActualMarkerShape()
		{
			// The marker shape is not copied back like the brushes and template; it is asked of
			// the hosted series on every call.
			var hostedSeries = this.HostedSeries as ScatterPolygonSeries;

			// "Unknown" is what callers get while no ScatterPolygonSeries is hosted.
			if (hostedSeries == null)
				return "Unknown";

			return hostedSeries.GetActualMarkerShape();
		}
		#endregion // Overrides

		#region Properties

		/// <summary>
		/// Gets or sets a collision detection based marker modification strategy for a series.
		/// </summary>
		[WidgetDefaultString("none")]
		public CollisionAvoidanceType MarkerCollisionAvoidance
		{
			get { return (CollisionAvoidanceType)this.GetValue(MarkerCollisionAvoidanceProperty); }
			set { this.SetValue(MarkerCollisionAvoidanceProperty, value); }
		}

		#endregion // Properties

		#region Methods

		#region Overrides
		/// <summary>
		/// Passes property changes on to the hosted series and the view.
		/// </summary>
		protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
		{
			// The base runs first so it sees every change before the hosted series or the view
			// react to it.
			base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

			switch (propertyName)
			{
				// Outline and fill modes are set directly on the hosted series; the direct cast
				// throws if HostedSeries is null or another type, unlike the 'as' checks used
				// elsewhere.
				case MarkerOutlineModePropertyName:
					((ScatterPolygonSeries)this.HostedSeries).MarkerOutlineMode = this.MarkerOutlineMode;
					break;
				case MarkerFillModePropertyName:
					((ScatterPolygonSeries)this.HostedSeries).MarkerFillMode = this.MarkerFillMode;
					break;
				// The remaining cases go to ShapeView, which is only set once OnViewCreated has
				// run; a change before the view exists would dereference null.
				case MarkerTemplatePropertyName:
					this.ShapeView.MarkerTemplatePropertyUpdated();
					break;
				case MarkerThicknessPropertyName:
					this.ShapeView.OnMarkerThicknessUpdated();
					break;
				case MarkerCollisionAvoidancePropertyName:
					this.ShapeView.MarkerCollisionAvoidanceUpdated();
					break;
				case MarkerTypePropertyName:
					this.ShapeView.MarkerTypeUpdated();
					break;
				case MarkerBrushPropertyName:
					this.ShapeView.MarkerBrushUpdated();
					break;
				case MarkerOutlinePropertyName:
					this.ShapeView.MarkerOutlineUpdated();
					break;
				case MarkerStylePropertyName:
					this.ShapeView.MarkerStyleUpdated();
					break;
				case ShapeStyleSelectorPropertyName:
					this.ShapeView.ShapeStyleSelectorUpdated();
					break;
				case ShapeStylePropertyName:
					this.ShapeView.ShapeStyleUpdated();
					break;
			}
		}

		/// <summary>
		/// Setup defaults for marker fill opacity
		/// </summary>
		protected override double ResolveDefaultMarkerFillOpacity()
		{
			// Markers on this layer default to 70% fill opacity, so the shape under a marker still
			// shows through.
			return 0.7;
		}

#endregion

#endregion

#region Properties (Dependency)

		/// <summary>
		/// Identifies the <see cref="ShapeStyleSelector"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ShapeStyleSelectorProperty = DependencyProperty.Register(nameof(ShapeStyleSelector), typeof(StyleSelector), typeof(GeographicShapeSeries), new PropertyMetadata(null, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(ShapeStyleSelectorPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="ShapeStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ShapeStyleProperty = DependencyProperty.Register(nameof(ShapeStyle), typeof(Style), typeof(GeographicShapeSeries), new PropertyMetadata(null, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(ShapeStylePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerTypeProperty = DependencyProperty.Register(nameof(MarkerType), typeof(MarkerType), typeof(GeographicShapeSeries), new PropertyMetadata(MarkerType.Automatic, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerTypePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerOutlineMode"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerOutlineModeProperty = DependencyProperty.Register(nameof(MarkerOutlineMode), typeof(MarkerOutlineMode), typeof(GeographicShapeSeries), new PropertyMetadata(MarkerOutlineMode.Auto, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerOutlineModePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerFillMode"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerFillModeProperty = DependencyProperty.Register(nameof(MarkerFillMode), typeof(MarkerFillMode), typeof(GeographicShapeSeries), new PropertyMetadata(MarkerFillMode.Auto, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerFillModePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerTemplateProperty = DependencyProperty.Register(nameof(MarkerTemplate), typeof(DataTemplate), typeof(GeographicShapeSeries), new PropertyMetadata(null, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerTemplatePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerBrush"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerBrushProperty = DependencyProperty.Register(nameof(MarkerBrush), typeof(System.Windows.Media.Brush), typeof(GeographicShapeSeries), new PropertyMetadata((sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerBrushPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerOutline"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerOutlineProperty = DependencyProperty.Register(nameof(MarkerOutline), typeof(System.Windows.Media.Brush), typeof(GeographicShapeSeries), new PropertyMetadata((sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerOutlinePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerStyleProperty = DependencyProperty.Register(nameof(MarkerStyle), typeof(Style), typeof(GeographicShapeSeries), new PropertyMetadata((sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerStylePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerThickness"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerThicknessProperty = DependencyProperty.Register(nameof(MarkerThickness), typeof(double), typeof(GeographicShapeSeries), new PropertyMetadata(Infragistics.Reveal.DeviceUtils.ToPixelUnits(2.0), (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerThicknessPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="MarkerCollisionAvoidance"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MarkerCollisionAvoidanceProperty = DependencyProperty.Register(nameof(MarkerCollisionAvoidance), typeof(CollisionAvoidanceType), typeof(GeographicShapeSeries), new PropertyMetadata(CollisionAvoidanceType.None, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerCollisionAvoidancePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="ActualMarkerTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualMarkerTemplateProperty = DependencyProperty.Register(nameof(ActualMarkerTemplate), typeof(DataTemplate), typeof(GeographicShapeSeries), new PropertyMetadata(null, (sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(ActualMarkerTemplatePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="ActualMarkerBrush"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualMarkerBrushProperty = DependencyProperty.Register(nameof(ActualMarkerBrush), typeof(System.Windows.Media.Brush), typeof(GeographicShapeSeries), new PropertyMetadata((sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(ActualMarkerBrushPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="ActualMarkerOutline"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualMarkerOutlineProperty = DependencyProperty.Register(nameof(ActualMarkerOutline), typeof(System.Windows.Media.Brush), typeof(GeographicShapeSeries), new PropertyMetadata((sender, e) => ((GeographicShapeSeries)sender).RaisePropertyChanged(ActualMarkerOutlinePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Holds the final result that will be used as the marker template 
		/// </summary>
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		[WFSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		public DataTemplate ActualMarkerTemplate
		{
			get
			{
				return ((DataTemplate)base.GetValue(ActualMarkerTemplateProperty));
			}
			// The setter is internal because the value is meant to come only from the hosted
			// series through OnHostedSeriesPropertyUpdated.
			internal set
			{
				base.SetValue(ActualMarkerTemplateProperty, value);
			}
		}


		/// <summary>
		/// Holds the final result that will be used to draw marker background
		/// </summary>
		public System.Windows.Media.Brush ActualMarkerBrush
		{
			get => (Brush)base.GetValue(GeographicShapeSeries.ActualMarkerBrushProperty);
			// Setting this raises PropertyChanged through the dependency property callback, so
			// anything bound to the resolved brush updates when the hosted series changes it.
			internal set => base.SetValue(GeographicShapeSeries.ActualMarkerBrushProperty, value);
		}

		/// <summary>
		/// Holds the final result that will be used to draw the marker outline 
		/// </summary>
		public System.Windows.Media.Brush ActualMarkerOutline
		{
			get
			{
				return ((System.Windows.Media.Brush)base.GetValue(GeographicShapeSeries.ActualMarkerOutlineProperty));
			}
			internal set
			{
				// Written only by OnHostedSeriesPropertyUpdated; an outside value would be
				// replaced the next time the hosted series reports its outline.
				base.SetValue(GeographicShapeSeries.ActualMarkerOutlineProperty, value);
			}
		}

#endregion
	}
}
