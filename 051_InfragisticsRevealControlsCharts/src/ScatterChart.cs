/*
 * Configures a Cartesian scatter chart that picks each series' type from the ChartType setting.
 * GetSeriesType maps ChartType to a series type; Automatic leaves the choice to each data series.
 * Setting a different ChartType calls this class's OnPropertyUpdated override, which repopulates
 * the series from the data adapter. InitializeChart registers the inherited X and Y axes on the
 * underlying chart. Polygon series get their marker settings after the base marker logic, and
 * their default marker is None.
 */
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Scatter chart widget exposed under the names in these attributes; it supports seven series
    /// types and two data rules, and reports the Scatter domain.
    /// </summary>
    [WpfWidget("XamScatterChart")]
    [WidgetElement]
    [XamWidget("ScatterChartView")]
    [XamWrapperWidget("XamScatterChart")]
    [XamWrapper]
    [WidgetDependencyProperty]
    internal class ScatterChart : CartesianChart
    {
        private const string ChartTypePropertyName = "ChartType";

        /// <summary>
        /// Backing field for ChartType, written only by its setter, which ignores assignments of
        /// the current value.
        /// </summary>
        private ScatterChartType _ChartType;

        internal override XamDomainChart CreateExternalObject()
        {
            // The wrapper is built around this chart and notified once before it is returned.
            var widget = new XamScatterChart(this);
            widget.OnImplementation_PropertyChanged(string.Empty);
            return widget;
        }

        public ScatterChart()
        {
        }

        protected override List<DataSeriesType> SupportedDataSeries
        {
            get
            {
                // A new list is built on each access, so a caller's changes to the returned list
                // do not persist.
                return new List<DataSeriesType>
                {
                    DataSeriesType.Point,
                    DataSeriesType.Line, 
                    DataSeriesType.Spline,
                    DataSeriesType.Bubble,
                    DataSeriesType.HighDensity,
                    DataSeriesType.Area,
                    DataSeriesType.Contour
                };
            }

        }

        protected override List<IDataSeriesAdapterRule> SupportedDataRules
        {
            get
            {
                // Also rebuilt on every access, creating new rule instances each time.
                return new List<IDataSeriesAdapterRule>
                {
                    new Infragistics.Reveal.Controls.Charts.DataAdapters.Rules.ScatterDataRule(),
                    new Infragistics.Reveal.Controls.Charts.DataAdapters.Rules.SubCollectionsRule()
                };
            }
        }

        protected override DataSeriesType GetSeriesType(DataSeries ds)
        {
            // Automatic keeps the data series' own suggestion; any other ChartType maps
            // one-to-one, so Bubble yields DataSeriesType.Bubble whatever the series suggests.
            if (ChartType == ScatterChartType.Automatic)
                return ds.SuggestedSeries;

            if (ChartType == ScatterChartType.Point)
                return DataSeriesType.Point;

            if (ChartType == ScatterChartType.Line)
                return DataSeriesType.Line;

            if (ChartType == ScatterChartType.Spline)
                return DataSeriesType.Spline;

            if (ChartType == ScatterChartType.Bubble)
                return DataSeriesType.Bubble;

            if (ChartType == ScatterChartType.HighDensity)
                return DataSeriesType.HighDensity;

            if (ChartType == ScatterChartType.Area)
                return DataSeriesType.Area;

            if (ChartType == ScatterChartType.Contour)
                return DataSeriesType.Contour;

            // Reached only for a ChartType value not matched above, which is then drawn as points.
            return DataSeriesType.Point;
        }

        protected override Series CreateSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            return base.CreateSeries(ds, resolvedSeries);
        }

        protected override void InitializeChart(XamDataChart dataChart)
        {
            base.InitializeChart(dataChart);
            // Axes are added only after base initialization has run, X before Y.
            this.DataChart.Axes.Add(this.XAxis);
            this.DataChart.Axes.Add(this.YAxis);
        }

        protected override void ApplyMarkers(Series series, int index)
        {
            // Base markers are applied first, so for a ScatterPolygonSeries the collision
            // avoidance and marker type set below replace any values the base assigned.
            base.ApplyMarkers(series, index);
            if (series is ScatterPolygonSeries)
            {
                ScatterPolygonSeries sps = series as ScatterPolygonSeries;
                sps.MarkerCollisionAvoidance = MarkerCollision;
                sps.MarkerType = ResolveMarkerType(series, index);
            }
        }

        protected override MarkerType ResolveDefaultMarkerType(Series series)
        {
            // Scatter polygon series default to no marker; a null series or any other kind falls
            // through to the base default.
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
                // A ChartType change rebuilds the series so the new type can take effect on data
                // already loaded.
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
                return DomainType.Scatter;
            }
        }

        public ScatterChartType ChartType
        {
            get
            {
                return _ChartType;
            }
            set
            {
                if (value != _ChartType)
                {
                    // The old value is read before the field changes, and the call below reaches
                    // this class's OnPropertyUpdated override, which triggers the repopulation.
                    ScatterChartType oldValue = ChartType;
                    _ChartType = value;
                    this.OnPropertyUpdated(ChartTypePropertyName, oldValue, ChartType);
                }
            }
        }

          /// <summary>
          /// Forwards to the base unchanged; ChartType handling lives in OnPropertyUpdated.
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
