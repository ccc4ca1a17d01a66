/*
 * Configures a pie chart on top of DataPieBaseChart. It tells the data-adapter machinery which
 * series types and adapter rules it accepts, and resolves each data series to a concrete series
 * type from ChartType. As each series is initialized, it copies the chart's transition-in settings
 * onto it. Each property setter stores a value only when it differs from the current one, then
 * raises OnPropertyUpdated. In this class's override, only a ChartType change rebuilds the series
 * from the data adapter, which runs type resolution and series initialization again.
 */
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using Infragistics.Reveal.Controls.Charts.DataAdapters.Rules;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts
{
    [WpfWidget("XamDataPieChart")]
    [XamWidget("DataPieChartView")]
    [XamWrapperWidget("XamDataPieChart")]
    [WFWidget("UltraDataPieChart", IsLicensed = true)]
    [XamWrapper]
    [WidgetDependencyProperty]
    [WidgetElement]
    internal partial class DataPieChart : DataPieBaseChart
    {
        /// <summary>
        /// Passed to OnPropertyUpdated by the ChartType setter, and compared against in
        /// OnPropertyUpdated to decide whether the series must be rebuilt.
        /// </summary>
        private const string ChartTypePropertyName = "ChartType";
        private DataPieChartType _ChartType;

        private const string IsTransitionInEnabledPropertyName = "IsTransitionInEnabled";
        /// <summary>
        /// Starts as true, matching the WidgetDefaultBoolean(true) on the IsTransitionInEnabled
        /// property.
        /// </summary>
        private bool _IsTransitionInEnabled = true;

        private const string TransitionInModePropertyName = "TransitionInMode";
        private CategoryTransitionInMode _TransitionInMode;

        private const string TransitionInSpeedTypePropertyName = "TransitionInSpeedType";
        /// <summary>
        /// Starts as IndexScaled, matching the WidgetDefaultString("indexScaled") on the
        /// TransitionInSpeedType property.
        /// </summary>
        private TransitionInSpeedType _TransitionInSpeedType = TransitionInSpeedType.IndexScaled;

        /// <summary>
        /// Initialize a new instance of <see cref="DataPieChart"/> class.
        /// </summary>
        public DataPieChart()
        {
            // Axes are ensured during construction, before any property is set or data is bound.
            this.EnsureAxesInitialized();
        }

        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        protected override void PropertyUpdatedOverridePlatform(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverridePlatform(propertyName, oldValue, newValue);
        }

        #region Data Adapter

        /// <summary>
        /// Gets the series types/object types supported by data chart
        /// </summary>
        protected override List<DataSeriesType> SupportedDataSeries
        {
            get
            {
                // Each read builds a new list, so a caller that changes the result does not affect
                // later reads.
                return new List<DataSeriesType>()
                {
                    DataSeriesType.SimplePie
                };
            }
        }

        /// <summary>
        /// Gets the data adapter series types/object types supported by data chart
        /// </summary>
        protected override List<IDataSeriesAdapterRule> SupportedDataRules
        {
            get
            {
                // Both rules are created as new instances on every read; the list holds exactly
                // these two.
                return new List<IDataSeriesAdapterRule>()
                {
                    new SimplePieSeriesRule(),
                    new SubCollectionsRule()
                };
            }
        }

        /// <summary>
        /// Returns a value indicating whether charts support multiple series.
        /// </summary>
        protected override bool SupportsMultipleSeries
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the resolved series type based on chart type and data setting.
        /// </summary>
        /// <param name="ds">The data series.</param>
        /// <returns></returns>
        protected override DataSeriesType GetSeriesType(DataSeries ds)
        {
            // With Auto, the adapter's suggestion for this data series is used as is. Every other
            // ChartType value resolves to SimplePie, either through the Pie case or through the
            // fallback after the switch.
            if (this.ChartType == DataPieChartType.Auto)
                return ds.SuggestedSeries;
            else
            {
                // resolve actual series type based on pie chart type
                switch (this.ChartType)
                {
                    case DataPieChartType.Pie:
                        return DataSeriesType.SimplePie;
                }

                // Reached for any ChartType value without its own case, so a value added later
                // still yields SimplePie.
                return DataSeriesType.SimplePie;
            }
        }

        protected override Series CreateSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            return base.CreateSeries(ds, resolvedSeries);
        }

        protected override void InitializeChart(XamDataChart dataChart)
        {
            base.InitializeChart(dataChart);
        }

        /// <summary>
        /// Initializes the series.
        /// </summary>
        /// <param name="series">The series.</param>
        /// <param name="index">The index.</param>
        protected override void InitializeSeries(Series series, int index)
        {
            // The base initialization runs first, so the transition values assigned below replace
            // whatever it set.
            base.InitializeSeries(series, index);

            // Only radial series take transition settings; any other series keeps just the base
            // initialization.
            var radial = series as RadialBase;
            if (radial == null)
                return;
            
            // The values are copied from the chart when the series is initialized, so a series
            // picks up later changes to these properties only when it is initialized again.
            radial.IsTransitionInEnabled = this.IsTransitionInEnabled;
            radial.TransitionInMode = this.TransitionInMode;
            radial.TransitionInSpeedType = this.TransitionInSpeedType;
        }
        
        protected override void ApplyMarkers(Series series, int index)
        {
            base.ApplyMarkers(series, index);
            
            // After the base logic runs, a pie series gets its marker type resolved and assigned
            // again; other series types keep what the base applied.
            RadialPieSeries pieSeries = series as RadialPieSeries;
            if (pieSeries != null)
                pieSeries.MarkerType = ResolveMarkerType(series, index);
        }

        protected override MarkerType ResolveDefaultMarkerType(Series series)
        {
            // Hidden is the default marker, so pie slices show no markers unless the resolution
            // picks something else.
            return MarkerType.Hidden;
        }
        #endregion

        protected override void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
        {
            base.OnPropertyUpdated(propertyName, oldValue, newValue);

            // ChartType feeds GetSeriesType, so a change rebuilds every series from the data
            // adapter. Other property names are handled only by the base.
            if (propertyName == ChartTypePropertyName)
                this.DoRepopulateSeriesFromDataAdapter();
        }

        #region Public properties

        /// <summary>
        /// Returns <see cref="XamDataPieChart"/>
        /// </summary>
        internal override XamDomainChart CreateExternalObject()
        {
            var externalObject = new XamDataPieChart(this);
            // The new wrapper is notified once with an empty property name before it is returned.
            externalObject.OnImplementation_PropertyChanged(string.Empty);

            return externalObject;
        }

        /// <summary>
        /// Returns <see cref="DomainType.Pie"/>
        /// </summary>
        public override DomainType DomainType
        {
            get { return DomainType.Pie; }
        }

        /// <summary>
        /// Determines the chart type.
        /// </summary>
        public DataPieChartType ChartType
        {
            get
            {
                return this._ChartType;
            }
            
            set
            {
                // Assigning the current value does nothing, so no notification is raised and no
                // series rebuild happens.
                if (value != this._ChartType)
                {
                    // The old value is read before the field is overwritten, so the notification
                    // carries both the previous and the new value.
                    var oldValue = this.ChartType;
                    this._ChartType = value;
                    this.OnPropertyUpdated(ChartTypePropertyName, oldValue, this.ChartType);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether <b>transition in effect</b> applies when the chart series is displayed for the first time.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool IsTransitionInEnabled
        {
            get
            {
                return this._IsTransitionInEnabled;
            }
            set
            {
                // The same guard as ChartType: the notification is raised only when the value
                // actually changes.
                bool oldValue = this.IsTransitionInEnabled;

                if (value != oldValue)
                {
                    this._IsTransitionInEnabled = value;
                    // This class does not rebuild series for this property; the new value reaches
                    // a series through InitializeSeries.
                    this.OnPropertyUpdated(IsTransitionInEnabledPropertyName, oldValue, this.IsTransitionInEnabled);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value specifying how the <see cref="XamDataChart"/> will display the series upon <see cref="IsTransitionInEnabled"/> being true.
        /// </summary>
        [WidgetDefaultString("auto")]
        public CategoryTransitionInMode TransitionInMode
        {
            get
            {
                return this._TransitionInMode;
            }
            set
            {
                // The old value is captured through the getter before the comparison and the
                // assignment.
                CategoryTransitionInMode oldValue = this.TransitionInMode;

                if (value != oldValue)
                {
                    this._TransitionInMode = value;
                    // The value is applied to radial series on their next initialization, not to
                    // the series already created.
                    this.OnPropertyUpdated(TransitionInModePropertyName, oldValue, this.TransitionInMode);
                }
            }
        }

        /// <summary>
        /// Determines the transition in speed mode for chart series.
        /// </summary>
        [WidgetDefaultString("indexScaled")]
        public TransitionInSpeedType TransitionInSpeedType
        {
            get
            {
                return this._TransitionInSpeedType;
            }
            set
            {
                // The same change-only pattern: an unchanged value raises no notification.
                TransitionInSpeedType oldValue = this.TransitionInSpeedType;

                if (value != oldValue)
                {
                    this._TransitionInSpeedType = value;
                    // The value is copied onto radial series in InitializeSeries, alongside the
                    // other two transition settings.
                    this.OnPropertyUpdated(TransitionInSpeedTypePropertyName, oldValue, this.TransitionInSpeedType);
                }
            }
        }

        #endregion // Public properties
    }
}
