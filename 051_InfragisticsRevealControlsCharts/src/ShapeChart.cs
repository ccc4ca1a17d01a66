/*
 * Configures a Cartesian shape chart that adds polygon and polyline shapes to the scatter-style
 * series types. The constructor ensures axes exist and makes a string provider's GetString the
 * data adapter's localizer. GetSeriesType maps the ChartType setting to a series type.
 * CreateSeries builds polygon and polyline series directly against the chart's X and Y axes and
 * passes other types to the base. Setting a different ChartType repopulates series from the data
 * adapter, and the data rules list is built once and cached.
 */
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using System.Collections.Generic;
using System.Runtime.CompilerServices;


namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Shape chart widget exposed under the names in these attributes; it reports the Shape domain
    /// and supports nine series types.
    /// </summary>
    [WpfWidget("XamShapeChart")]
    [WidgetElement]
    [XamWidget("ShapeChartView")]
    [XamWrapperWidget("XamShapeChart")]
    [XamWrapper]
    [WidgetDependencyProperty]
    internal class ShapeChart : CartesianChart
    {
        private const string ChartTypePropertyName = "ChartType";

        private ShapeChartType _ChartType;

        internal override XamDomainChart CreateExternalObject()
        {
            var widget = new XamShapeChart(this);
            // Notifies the new wrapper once before it is returned to the caller.
            widget.OnImplementation_PropertyChanged(string.Empty);
            return widget;
        }
        public ShapeChart()
        {
            // Ensures axes up front; the series factories and InitializeChart below read XAxis and
            // YAxis.
            this.EnsureAxesInitialized();
            // SRP must be set before the next line, because taking SRP.GetString as a delegate
            // binds to that instance and would fail if it were null.
            this.SRP = new Reveal.SRProvider();
            this.DataAdapter.Localizer = this.SRP.GetString;
        }

        protected override List<DataSeriesType> SupportedDataSeries
        {
            get
            {
                // Polygon and Polyline are the two types beyond the scatter set; CreateSeries
                // builds both itself instead of using the base factory.
                return new List<DataSeriesType>
                {
                    DataSeriesType.Point,
                    DataSeriesType.Line,
                    DataSeriesType.Spline,
                    DataSeriesType.Bubble,
                    DataSeriesType.HighDensity,
                    DataSeriesType.Area,
                    DataSeriesType.Contour,
                    DataSeriesType.Polygon,
                    DataSeriesType.Polyline,
                };
            }

        }

        /// <summary>
        /// Filled on first access by SupportedDataRules and never reset, so every later access
        /// returns the same list and the same rule instances.
        /// </summary>
        private List<IDataSeriesAdapterRule> dataRules;

        protected override List<IDataSeriesAdapterRule> SupportedDataRules
        {
            get
            {
                if (dataRules == null)
                {
                    dataRules = new List<IDataSeriesAdapterRule>
                    {
                        new Infragistics.Reveal.Controls.Charts.DataAdapters.Rules.BreakEvenDataRule(),
                        new Infragistics.Reveal.Controls.Charts.DataAdapters.Rules.ShapeDataRule(),
                        new Infragistics.Reveal.Controls.Charts.DataAdapters.Rules.SubCollectionsRule()
                    };
                }
                return dataRules;
            }
        }

        /// <summary>
        /// Localized-string provider created in the constructor; its GetString serves as the data
        /// adapter's localizer.
        /// </summary>
        [TSClientName("XSRP")]
        private SRProvider SRP { get; set; }

        protected override DataSeriesType GetSeriesType(DataSeries ds)
        {
            // Automatic defers to the data series' suggestion; otherwise each ChartType maps to
            // the same-named series type, so Polyline yields DataSeriesType.Polyline.
            if (ChartType == ShapeChartType.Automatic)
                return ds.SuggestedSeries;

            if (ChartType == ShapeChartType.Point)
                return DataSeriesType.Point;

            if (ChartType == ShapeChartType.Line)
                return DataSeriesType.Line;

            if (ChartType == ShapeChartType.Spline)
                return DataSeriesType.Spline;

            if (ChartType == ShapeChartType.Bubble)
                return DataSeriesType.Bubble;

            if (ChartType == ShapeChartType.HighDensity)
                return DataSeriesType.HighDensity;

            if (ChartType == ShapeChartType.Area)
                return DataSeriesType.Area;
            
            if (ChartType == ShapeChartType.Contour)
                return DataSeriesType.Contour;

            if (ChartType == ShapeChartType.Polygon)
                return DataSeriesType.Polygon;

            if (ChartType == ShapeChartType.Polyline)
                return DataSeriesType.Polyline;

            // Any ChartType value not matched above falls back to points.
            return DataSeriesType.Point;
        }

        protected override Series CreateSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            Series series = null;
            // Polygon and Polyline bypass the base factory; every other resolved type, Point
            // through Contour, is built by the base.
            if (resolvedSeries == DataSeriesType.Polygon)
            {
                series = CreateScatterPolygonSeries(ds, resolvedSeries);
            }
            else if (resolvedSeries == DataSeriesType.Polyline)
            {
                series = CreateScatterPolylineSeries(ds, resolvedSeries);
            }
            else
            {
                series = base.CreateSeries(ds, resolvedSeries);
            }
            return series;
        }

        private Series CreateScatterPolygonSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            // Shape geometry comes from the member path the data series supplies for the Shape
            // intent, and the series is bound to this chart's own X and Y axes.
            return new ScatterPolygonSeries
            {
                ShapeMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Shape),
                XAxis = this.XAxis,
                YAxis = this.YAxis,
            };
        }


        private Series CreateScatterPolylineSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            // Built the same way as the polygon case but produces a polyline series.
            return new ScatterPolylineSeries
            {
                ShapeMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Shape),
                XAxis = this.XAxis,
                YAxis = this.YAxis,
            };
        }

        protected override void InitializeChart(XamDataChart dataChart)
        {
            base.InitializeChart(dataChart);
            // Registers the axes after base initialization, X before Y; these are the same axes
            // the shape series above are bound to.
            this.DataChart.Axes.Add(this.XAxis);
            this.DataChart.Axes.Add(this.YAxis);
        }

        protected override void ApplyMarkers(Series series, int index)
        {
            base.ApplyMarkers(series, index);
            // Only ScatterPolygonSeries get extra marker settings, applied after the base so they
            // replace anything it set; polyline and other series keep the base result.
            ScatterPolygonSeries scatterPoly = series as ScatterPolygonSeries;
            if (scatterPoly != null)
            {
                scatterPoly.MarkerCollisionAvoidance = MarkerCollision;
                scatterPoly.MarkerType = ResolveMarkerType(series, index);
                return;
            }

        }

        protected override MarkerType ResolveDefaultMarkerType(Series series)
        {
            // Scatter polygon series default to no marker; a null series or any other kind uses
            // the base default.
            if (series != null && series.IsScatter && series.IsPolygon)
            {
                return MarkerType.None;
            }
            return base.ResolveDefaultMarkerType(series);
        }

        protected override void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
        {
            base.OnPropertyUpdated(propertyName, oldValue, newValue);

            if (propertyName == ChartTypePropertyName)
            {
                // Rebuilding the series lets a new ChartType take effect on data already loaded.
                this.DoRepopulateSeriesFromDataAdapter();
            }
        }

        /// <summary>
        /// Gets the <see cref="DomainType"/> for the widget.
        /// </summary>
        public override DomainType DomainType
        {
            get
            {
                return DomainType.Shape;
            }
        }

        public ShapeChartType ChartType
        {
            get
            {
                return _ChartType;
            }
            set
            {
                if (value != _ChartType)
                {
                    // The old value is captured before assignment, and the change is reported only
                    // when the new value actually differs.
                    ShapeChartType oldValue = ChartType;
                    _ChartType = value;
                    this.OnPropertyUpdated(ChartTypePropertyName, oldValue, ChartType);
                }
            }
        }

          /// <summary>
          /// Forwards unchanged; ChartType changes are handled in OnPropertyUpdated instead.
          /// </summary>
          protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

              protected override void PropertyUpdatedOverridePlatform(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverridePlatform(propertyName, oldValue, newValue);
        }
    }
}
