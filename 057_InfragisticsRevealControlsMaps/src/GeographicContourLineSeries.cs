namespace Infragistics.Reveal.Controls.Maps
{
    using System.Runtime.CompilerServices;
    using System.Windows;
    using System.Windows.Data;
    using Infragistics.Reveal.Controls.Charts;

    /// <summary>
    /// Represents a series that displays a two-dimensional contour of data defined by triangles. 
    /// </summary>
    /// <remarks>
    /// Mouse, stylus, or touch gestures can be used to pan or zoom through data. Multiple series views can also share an axis.
    /// </remarks>
    [WidgetModule("GeographicMap")]
    [TSWidgetIncludeDepends("Infragistics.Reveal.Controls.Charts.ScatterContourSeries")]
    [TSEmitModuleDefinitions("IgxScatterContourSeriesDynamicModule:igniteui-charts/igx-scatter-contour-series-dynamic-module")]
    public class GeographicContourLineSeries 
        : GeographicXYTriangulatingSeries
    {
        /// <summary>
        /// These names must match the registered dependency property names, because they are used
        /// both as binding paths and as switch labels.
        /// </summary>
        private const string ValueMemberPathPropertyName = "ValueMemberPath";
        private const string FillScalePropertyName = "FillScale";
        /// <summary>
        /// Internal so that other code can match this name in property-change notifications.
        /// </summary>
        internal const string ActualFillScalePropertyName = "ActualFillScale";
        private const string ValueResolverPropertyName = "ValueResolver";

        /// <inheritdoc />
        protected override Series CreateCloneInstance()
        {
            return new GeographicContourLineSeries();
        }

        /// <inheridoc />
        public override bool IsLineContour
        {
            get
            {
                // Always true, so this series is treated as drawing contour lines.
                return true;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="GeographicContourLineSeries"/> class.
        /// </summary>
        public GeographicContourLineSeries()
        {
            this.DefaultStyleKey = typeof(GeographicContourLineSeries);
        }

        /// <inheritdoc />
        protected override void OnHostedSeriesUpdated()
        {
            // The base binds the common settings first; this override then adds the two
            // contour-specific bindings.
            base.OnHostedSeriesUpdated();

            // The hosted series is typed as a general series here, so the contour properties are
            // bound by their dependency property identifiers.
            this.HostedSeries.SetBinding(ScatterContourSeries.ValueMemberPathProperty, new Binding(ValueMemberPathPropertyName) { Source = this });
            this.HostedSeries.SetBinding(ScatterContourSeries.FillScaleProperty, new Binding(FillScalePropertyName) { Source = this });
        }

        [TSSuppressSynthesizedInitializer]
        internal ScatterContourSeries HostedContourLineSeries
        {
            get;
            set;
        }

        /// <inheritdoc/>
        protected override Series CreateSeries()
        {
            // The handlers are hooked up before the series is stored and returned, so no status
            // change or property update from it is missed.
            ScatterContourSeries series = new ScatterContourSeries();
            series.TriangulationStatusChanged += HostedContourLineSeries_TriangulationStatusChanged;
            series.PropertyUpdated += this.OnHostedSeriesPropertyUpdated;
            // A typed reference is kept so contour-only settings can be set directly without
            // casting.
            this.HostedContourLineSeries = series;
            return series;
        }

        private void HostedContourLineSeries_TriangulationStatusChanged(object sender, TriangulationStatusEventArgs args)
        {
            // The event is raised again with this series as the sender, so handlers see the map
            // series and not the inner one.
            if(TriangulationStatusChanged!=null)
                TriangulationStatusChanged(this, args);
        }

        private void OnHostedSeriesPropertyUpdated(object sender, PropertyUpdatedEventArgs e)
        {
            // If the hosted series is missing or of another type, there is nothing to copy and the
            // update is ignored.
            var hostedSeries = this.HostedSeries as ScatterContourSeries;
            if (null == hostedSeries)
                return;

            // The actual fill scale is resolved by the hosted series, so it is copied back here to
            // keep the read-only property current.
            if (e.PropertyName == ActualFillScalePropertyName)
            {
                ActualFillScale = hostedSeries.ActualFillScale;
            }

        }

        /// <summary>
        /// Gets or sets the property name of the selected <see cref="ItemsSource"/> that each <see cref="Series"/> will display.
        /// </summary>
        /// <remarks>
        /// This is a dependency property.
        /// </remarks>
        public string ValueMemberPath
        {
            get
            {
                return (string)this.GetValue(ValueMemberPathProperty);
            }
            set
            {
                this.SetValue(ValueMemberPathProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the value scale that is used to provide colors for value fill. This is a dependency property.
        /// </summary>
        public ValueBrushScale FillScale
        {
            get
            {
                return (ValueBrushScale)this.GetValue(FillScaleProperty);
            }
            set
            {
                this.SetValue(FillScaleProperty, value);
            }
        }

        /// <summary>
        /// Gets the value scale that is used to provide colors for value fill. This is a read-only dependency property.
        /// </summary>
        [WFSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        public ValueBrushScale ActualFillScale
        {
            get
            {
                return (ValueBrushScale)this.GetValue(ActualFillScaleProperty);
            }
            // Only this assembly sets it, when the hosted series reports a change.
            internal set
            {
                this.SetValue(ActualFillScaleProperty, value);
            }
        }

        /// <inheritdoc/>
        protected override void UpdateIndexedProperties()
        {
            base.UpdateIndexedProperties();
        }

        [TSSuppressSynthesizedInitializer]
        internal GeographicContourLineSeriesView GeographicContourLineSeriesView
        {
            get;
            set;
        }

        /// <summary>
        /// Identifies the <see cref="ValueMemberPath"/> dependency property. 
        /// </summary>
        public static readonly DependencyProperty ValueMemberPathProperty =
            DependencyProperty.Register("ValueMemberPath", typeof(string), typeof(GeographicContourLineSeries), new PropertyMetadata("Value", (sender, e) => ((GeographicContourLineSeries)sender).RaisePropertyChanged("ValueMemberPath", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="FillScale"/> dependency property. 
        /// </summary>
        public static readonly DependencyProperty FillScaleProperty =
            DependencyProperty.Register("FillScale", typeof(ValueBrushScale), typeof(GeographicContourLineSeries), new PropertyMetadata(null, (sender, e) => ((GeographicContourLineSeries)sender).RaisePropertyChanged("FillScale", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ActualFillScale"/> dependency property. 
        /// </summary>
        public static readonly DependencyProperty ActualFillScaleProperty =
            DependencyProperty.Register("ActualFillScale", typeof(ValueBrushScale), typeof(GeographicContourLineSeries), new PropertyMetadata(null, (sender, e) => ((GeographicContourLineSeries)sender).RaisePropertyChanged("ActualFillScale", e.OldValue, e.NewValue)));

        /// <inheritdoc/>
        protected override SeriesView CreateView()
        {
            return new GeographicContourLineSeriesView(this);
        }

        /// <inheritdoc/>
        protected override void OnViewCreated(SeriesView view)
        {
            base.OnViewCreated(view);

            // The cast fails if a subclass overrides CreateView to return another view type.
            this.GeographicContourLineSeriesView = (GeographicContourLineSeriesView)view;
        }

        /// <summary>
        /// Identifies the <see cref="ValueResolver"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueResolverProperty =
            DependencyProperty.Register("ValueResolver", typeof(ContourValueResolver), typeof(GeographicContourLineSeries), new PropertyMetadata((ContourValueResolver)null, (sender, e) => ((GeographicContourLineSeries)sender).RaisePropertyChanged("ValueResolver", e.OldValue, e.NewValue)));

        /// <summary>
        /// Specifies a function to handle distribution of values across multiple triangles.
        /// </summary>
        public ContourValueResolver ValueResolver
        {
            get { return (ContourValueResolver)this.GetValue(ValueResolverProperty); }
            set { this.SetValue(ValueResolverProperty, value); }
        }

        /// <inheritdoc/>
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

            // Fill scale and value path go through the view; the resolver and line-style settings
            // are pushed straight to the hosted series, since those have no binding.
            switch (propertyName)
            {
                case FillScalePropertyName:
                    this.GeographicContourLineSeriesView.FillScaleUpdated();
                    break;
                case ValueMemberPathPropertyName:
                    this.GeographicContourLineSeriesView.ValueMemberPathUpdated();
                    break;
                case ValueResolverPropertyName:
                    // This needs the hosted series to exist already, so it fails if the property
                    // changes before CreateSeries has run.
                    this.HostedContourLineSeries.ValueResolver = this.ValueResolver;
                    break;
                // DashArray, DashCap, MiterLimit and LineJoin are matched by literal names, so
                // they must stay in step with the names of the inherited properties.
                case "DashArray":
                    this.HostedContourLineSeries.DashArray = this.DashArray;
                    break;
                case "DashCap":
                    this.HostedContourLineSeries.DashCap = this.DashCap;
                    break;
                case "MiterLimit":
                    this.HostedContourLineSeries.MiterLimit = this.MiterLimit;
                    break;
                case "LineJoin":
                    this.HostedContourLineSeries.LineJoin = this.LineJoin;
                    break;
            }
        }

        /// <summary>
        /// Occurs when the triangulation status of the hosted series changes.
        /// </summary>
        public event TriangulationStatusEventHandler TriangulationStatusChanged;
    }
}
