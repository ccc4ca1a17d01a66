using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal.Controls.Charts;
using System.Windows.Controls;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Maps;

namespace Infragistics.Reveal.Controls.Maps
{
    [WidgetModule("GeographicMap")]
    [TSEmitModuleDefinitions("IgxHighDensityScatterSeriesDynamicModule:igniteui-charts/igx-high-density-scatter-series-dynamic-module")]
    [TSWidgetIncludeDepends("Infragistics.Reveal.Controls.Charts.HighDensityScatterSeries")]
    public class GeographicHighDensityScatterSeries : GeographicMapSeriesHost
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="GeographicHighDensityScatterSeries"/> class.
        /// </summary>
        public GeographicHighDensityScatterSeries()
        {
            // The default style is looked up by this exact type, so subclasses keep this style
            // unless they set their own key.
            this.DefaultStyleKey = typeof(GeographicHighDensityScatterSeries);
        }


        #region Series

        /// <summary>
        /// Creates the instance of clone series.
        /// </summary>
        /// <returns>An instance of clone series.</returns>
        protected override Series CreateCloneInstance()
        {
            // A clone starts as a fresh default instance; no property values are copied here.
            return new GeographicHighDensityScatterSeries();
        }

        /// <summary>
		/// Creates the view.
		/// </summary>
		protected override SeriesView CreateView()
		{
			return new GeographicHighDensityScatterSeriesView(this);
		}

		#region HighDensityScatterView

		[TSSuppressSynthesizedInitializer]
		internal GeographicHighDensityScatterSeriesView HighDensityScatterView
		{
			get;
			set;
		}

		/// <summary>
		/// Handles the created view.
		/// </summary>
		/// <param name="view">The view.</param>
		protected override void OnViewCreated(SeriesView view)
		{
			base.OnViewCreated(view);
			// The view is cached with its concrete type after the base handling, so later property
			// routing can call the high-density view methods without casting again.
			this.HighDensityScatterView = (GeographicHighDensityScatterSeriesView)view;
		}

		#endregion


		/// <summary>
		/// Resolves the actual resolution.
		/// </summary>
		protected override double ResolveActualResolution()
		{
			// A NaN Resolution means none was set, so the high-density default is used instead of
			// the base value.
			return double.IsNaN(this.Resolution)
				? Defaults.HighDensityScatterSeries_Resolution
				: base.ResolveActualResolution();
		}

        /// <summary>
        /// Gets a value indicating whether this instance is pixel.
        /// </summary>
        public override bool IsPixel
        {
            // This series always renders as pixels.
            get { return true; }
        }
        #endregion

        #region Series Overrides

        /// <summary>
        /// Creates the hosted chart series this map series wraps and forwards its settings to.
        /// </summary>
        protected override Series CreateSeries()
        {
            // The created series is also kept in HighDensityScatterSeries so hosted property
            // changes can be read back from it.
            this.HighDensityScatterSeries = new HighDensityScatterSeries();
            return this.HighDensityScatterSeries;
        }

        private HighDensityScatterSeries HighDensityScatterSeries
        {
            get;
            set;
        }
        #endregion

        #region Series Properties

        internal const string LatitudeMemberPathPropertyName = "LatitudeMemberPath";
        internal const string LongitudeMemberPathPropertyName = "LongitudeMemberPath";
        internal const string UseBruteForcePropertyName = "UseBruteForce";
        internal const string ProgressiveLoadPropertyName = "ProgressiveLoad";
        internal const string MouseOverEnabledPropertyName = "MouseOverEnabled";
        internal const string HeatMinimumPropertyName = "HeatMinimum";
        internal const string HeatMaximumPropertyName = "HeatMaximum";
        internal const string HeatMinimumColorPropertyName = "HeatMinimumColor";
        internal const string HeatMaximumColorPropertyName = "HeatMaximumColor";
        /// <summary>
        /// These names must match the registered dependency property names, since
        /// PropertyUpdatedOverride switches on them to pick the view handler.
        /// </summary>
        internal const string PointExtentPropertyName = "PointExtent";

        /// <summary>
        /// Identifies the <see cref="LatitudeMemberPath"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LatitudeMemberPathProperty = DependencyProperty.Register(
            LatitudeMemberPathPropertyName,
            typeof(string),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(null, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					LatitudeMemberPathPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="LongitudeMemberPath"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LongitudeMemberPathProperty = DependencyProperty.Register(
            LongitudeMemberPathPropertyName,
            typeof(string),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(null, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					LongitudeMemberPathPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="UseBruteForce"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty UseBruteForceProperty = DependencyProperty.Register(
            UseBruteForcePropertyName,
            typeof(bool),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(false, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					UseBruteForcePropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="ProgressiveLoad"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ProgressiveLoadProperty = DependencyProperty.Register(
            ProgressiveLoadPropertyName,
            typeof(bool),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(true, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					ProgressiveLoadPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="MouseOverEnabled"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty MouseOverEnabledProperty = DependencyProperty.Register(
            MouseOverEnabledPropertyName,
            typeof(bool),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(false, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					MouseOverEnabledPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="HeatMinimum"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty HeatMinimumProperty = DependencyProperty.Register(
            HeatMinimumPropertyName,
            typeof(double),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(0.0, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					HeatMinimumPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="HeatMaximum"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty HeatMaximumProperty = DependencyProperty.Register(
            HeatMaximumPropertyName,
            typeof(double),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(50.0, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					HeatMaximumPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="HeatMinimumColor"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty HeatMinimumColorProperty = DependencyProperty.Register(
            HeatMinimumColorPropertyName,
            typeof(Color),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(Defaults.HighDensityScatterSeries_HeatMinimumColor, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					HeatMinimumColorPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="HeatMaximumColor"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty HeatMaximumColorProperty = DependencyProperty.Register(
            HeatMaximumColorPropertyName,
            typeof(Color),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(Defaults.HighDensityScatterSeries_HeatMaximumColor, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					HeatMaximumColorPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Identifies the <see cref="PointExtent"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty PointExtentProperty = DependencyProperty.Register(
            PointExtentPropertyName,
            typeof(int),
            typeof(GeographicHighDensityScatterSeries),
            new PropertyMetadata(1, (sender, e) =>
            {
				((GeographicHighDensityScatterSeries)sender).RaisePropertyChanged(
					PointExtentPropertyName,
					e.OldValue,
					e.NewValue);
            }));

        /// <summary>
        /// Gets or sets a path to the data field containing latitude values.
        /// </summary>
        /// <value>Default value is <b>null</b>.</value>
        public string LatitudeMemberPath
        {
            get { return (string)GetValue(LatitudeMemberPathProperty); }
            set { SetValue(LatitudeMemberPathProperty, value); }
        }

        /// <summary>
        /// Gets or sets a path to the data field containing longitude values.
        /// </summary>
        public string LongitudeMemberPath
        {
            get { return (string)GetValue(LongitudeMemberPathProperty); }
            set { SetValue(LongitudeMemberPathProperty, value); }
        }

        /// <summary>
        /// Gets or sets whether brute force rendering technique should be used.
        /// </summary>
        /// <remarks>
        /// <p class="body">This is an advanced feature. 
        /// Setting <b><i>UseBruteForce</i></b> to true removes any clustering optimizations, and then data points 
        /// are drawn directly potentially one by one. This rendering technique might be very heavyweight and might 
        /// either hang the browser or make it crash, thus it is not recommended to be used generally.</p> 
        /// </remarks>
        public bool UseBruteForce
        {
            get { return (bool)GetValue(UseBruteForceProperty); }
            set { SetValue(UseBruteForceProperty, value); }
        }

        /// <summary>
        /// Gets or sets whether progressive load of the tiles should be used.
        /// </summary>
        /// <remarks>
        /// <p class="body">Progressive loading is an optimization technique that allows for fast chart initialization by 
        /// preferring data that's only requested in the viewport, and additional background downloads and calculations 
        /// are then performed and cached progressively for further pan and zoom operations. The default is true.</p>
        /// </remarks>
        public bool ProgressiveLoad
        {
            get { return (bool)GetValue(ProgressiveLoadProperty); }
            set { SetValue(ProgressiveLoadProperty, value); }
        }

        /// <summary>
        /// Gets or sets whether mouse events are enabled.
        /// </summary>
        /// <remarks>
        /// <p class="body">This is an experimental feature. Setting the value to true might negatively affect 
        /// performance and should not be used in production right now.</p>
        /// </remarks>
        [JsonAPISuppressWidgetMember]
        public bool MouseOverEnabled
        {
            get { return (bool)GetValue(MouseOverEnabledProperty); }
            set { SetValue(MouseOverEnabledProperty, value); }
        }

        /// <summary>
        /// Gets or sets the heat minimum property.
        /// </summary>
        /// <value>The heat minimum property.</value>
        public double HeatMinimum
        {
            get { return (double)GetValue(HeatMinimumProperty); }
            set { SetValue(HeatMinimumProperty, value); }
        }

        /// <summary>
        /// Gets or sets the heat maximum property.
        /// </summary>
        /// <value>The heat maximum property.</value>
        public double HeatMaximum
        {
            get { return (double)GetValue(HeatMaximumProperty); }
            set { SetValue(HeatMaximumProperty, value); }
        }

        /// <summary>
        /// Gets or sets the heat minimum color property.
        /// </summary>
        /// <value>The heat minimum color property.</value>
        public Color HeatMinimumColor
        {
            get { return (Color)GetValue(HeatMinimumColorProperty); }
            set { SetValue(HeatMinimumColorProperty, value); }
        }

        /// <summary>
        /// Gets or sets the heat maximum color property.
        /// </summary>
        /// <value>The heat maximum color property.</value>
        public Color HeatMaximumColor
        {
            get { return (Color)GetValue(HeatMaximumColorProperty); }
            set { SetValue(HeatMaximumColorProperty, value); }
        }

        /// <summary>
        /// Gets or sets the point extent.
        /// </summary>
        /// <value>The point extend.</value>
        public int PointExtent
        {
            get { return (int)GetValue(PointExtentProperty); }
            set { SetValue(PointExtentProperty, value); }
        }
		#endregion

		#region Public Events

		/// <summary>
		/// Occurs when progressive load status changed.
		/// </summary>
		public event EventHandler<ProgressiveLoadStatusEventArgs> ProgressiveLoadStatusChanged;

		#endregion //Public Events


		#region Private Members

		private int _progressiveStatus;

		/// <summary>
		/// Subscribes to the events of the hosted series after it has been updated.
		/// </summary>
		protected override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();

		    // The hosted series is assumed to be a HighDensityScatterSeries; a different series
		    // type would make this cast throw.
		    var scatter = ((HighDensityScatterSeries) this.HostedSeries);
		    // These handlers are added each time the hosted series is updated and are never
		    // removed here, so a repeated update on the same series adds another subscription and
		    // each event is handled once per subscription.
		    scatter.ProgressiveLoadStatusChanged += this.OnHostedSeriesProgressiveLoadStatusChanged;
			scatter.PropertyUpdated += this.OnHostedSeries_PropertyUpdated;
		}

		private void OnHostedSeriesProgressiveLoadStatusChanged(object sender, ProgressiveLoadStatusEventArgs e)
		{
			// The status is stored before the event is forwarded, so ProgressiveStatus already
			// holds the new value when ProgressiveLoadStatusChanged subscribers run.
			this.ProgressiveStatus = e.CurrentStatus;

			if (this.ProgressiveLoadStatusChanged != null)
			{
				// The same event arguments are re-raised with this series as the sender, so
				// subscribers see the map series rather than the hosted one.
				this.ProgressiveLoadStatusChanged(this, e);
			}
		}

		void OnHostedSeries_PropertyUpdated(object sender, PropertyUpdatedEventArgs e)
		{
			// No Brush or Outline is copied until CreateSeries has assigned the hosted series.
			if (this.HighDensityScatterSeries == null)
				return;

			// Only Brush and Outline flow back from the hosted series to this one; other hosted
			// property changes are ignored here.
			switch (e.PropertyName)
			{
				case "Brush":
					this.Brush = this.HighDensityScatterSeries.Brush;
					break;
				case "Outline":
					this.Outline = this.HighDensityScatterSeries.Outline;
					break;
			}
		}

		/// <summary>
		/// Gets the status of the progressive loading.
		/// </summary>
		public int ProgressiveStatus
		{
			get
			{
				return _progressiveStatus;
			}
			// The setter is internal, so outside callers can only read the status; it changes when
			// the hosted series reports progress.
			internal set
			{
				int oldValue = _progressiveStatus;
				_progressiveStatus = value;

				// The change is raised on every assignment, even when the new status equals the
				// old one.
				RaisePropertyChanged("ProgressiveStatus", oldValue, _progressiveStatus);
			}
		}

		/// <summary>
		/// Each recognised property name is routed to the matching view handler; names not listed
		/// fall through and only the base handling runs.
		/// </summary>
		protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
		{
			base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

			switch (propertyName)
			{
				// "SeriesViewer", "XAxis" and "YAxis" are matched by literal strings rather than
				// constants, so renaming those properties elsewhere would silently stop these
				// updates.
				case "SeriesViewer":
					// HighDensityScatterView is set only in OnViewCreated, so a matching property
					// change before the view exists would give a null reference.
					this.HighDensityScatterView.OnSeriesViewerUpdated();
					break;
				case LatitudeMemberPathPropertyName:
					this.HighDensityScatterView.OnLatitudeMemberPathUpdated();
					break;
				case LongitudeMemberPathPropertyName:
					this.HighDensityScatterView.OnLongitudeMemberPathUpdated();
					break;
				case UseBruteForcePropertyName:
					this.HighDensityScatterView.OnUseBruteForceUpdated();
					break;
				case ProgressiveLoadPropertyName:
					this.HighDensityScatterView.OnProgressiveLoadUpdated();
					break;
				case MouseOverEnabledPropertyName:
					this.HighDensityScatterView.OnMouseOverEnabledUpdated();
					break;
				case "XAxis":
					this.HighDensityScatterView.OnXAxisUpdated();
					break;
				case "YAxis":
					this.HighDensityScatterView.OnYAxisUpdated();
					break;
				case HeatMinimumPropertyName:
					this.HighDensityScatterView.OnHeatMinimumPropertyUpdated();
					break;
				case HeatMaximumPropertyName:
					this.HighDensityScatterView.OnHeatMaximumPropertyUpdated();
					break;
				case HeatMinimumColorPropertyName:
					this.HighDensityScatterView.OnHeatMinimumColorPropertyUpdated();
					break;
				case HeatMaximumColorPropertyName:
					this.HighDensityScatterView.OnHeatMaximumColorPropertyUpdated();
					break;
				case PointExtentPropertyName:
					this.HighDensityScatterView.OnPointExtentPropertUpdated();
					break;
				default:
					break;
			}
		}
		#endregion //Private Members

		#region Base Class Overrides

		/// <summary>
		/// Mouse enter and leave are always deferred for this series.
		/// </summary>
		protected override bool UseDeferredMouseEnterAndLeave
		{
			get { return true; }
		}

		#endregion Base Class Overrides
    }
}
