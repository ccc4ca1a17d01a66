/*
 * Provides an abstract chart with one numeric X axis and one numeric Y axis, and turns each data
 * series into a scatter-style series plotted against them. Chart-level properties hold axis
 * settings such as interval, bounds, logarithm base and label options. Each setter raises
 * OnPropertyUpdated only when the value really changes, and the override of that method copies the
 * new value onto the live NumericXAxis or NumericYAxis. CreateAxes fills the XAxis and YAxis
 * fields, so it must run before those axis-bound updates and before the actual-range getters read
 * them. Series creation picks a concrete series type from the resolved DataSeriesType, maps member
 * paths from the data series' intents, and attaches both axes; changes to the axes' actual range
 * are re-raised as chart-level property notifications.
 */
using System;
using System.Linq;

using System.Windows.Media;
using Infragistics.Reveal.Controls.Charts.DataAdapters;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Abstract, so it is only used through subclasses, which inherit the axis properties, the
    /// series factory and the axis-to-chart notification forwarding defined here.
    /// </summary>
    [System.Runtime.CompilerServices.XamWrapperAttribute]
    [System.Runtime.CompilerServices.XamWrapperWidgetAttribute("XamCartesianChart")]
    [System.Runtime.CompilerServices.XamWidgetAttribute("CartesianChartView")]
    [System.Runtime.CompilerServices.WpfWidgetAttribute("XamCartesianChart")]
    [System.Runtime.CompilerServices.WidgetElementAttribute()]
    [System.Runtime.CompilerServices.WidgetDependencyPropertyAttribute()]
    abstract internal class CartesianChart : XYChart
    {
        #region Properties

        #region XAxis
        private const string XAxisPropertyName = "XAxis";
        /// <summary>
        /// Holds the axis built by CreateAxes and is null until then; the getters and overrides
        /// below that dereference it assume it has been set.
        /// </summary>
        private NumericXAxis _XAxis;
        internal NumericXAxis XAxis
        {
            get { return _XAxis; }
            set 
            {
                // Replacing the axis raises an update named "XAxis", which matches no case in this
                // class's OnPropertyUpdated and so reaches only the base. Assigning an axis here
                // does not subscribe OnXAxisPropertyChanged; only CreateAxes makes that
                // subscription.
                NumericXAxis oldValue = this.XAxis;
                if (value != oldValue)
                {
                    _XAxis = value; 
                    OnPropertyUpdated(XAxisPropertyName, oldValue, this.XAxis); 
                }
            }
        }
        #endregion

        #region YAxis
        private const string YAxisPropertyName = "YAxis";
        private NumericYAxis _YAxis;
        internal NumericYAxis YAxis
        {
            get { return _YAxis; }
            set 
            { 
                // As with XAxis, a new axis assigned here gets no PropertyChanged subscription, so
                // YAxisActualMinimum and YAxisActualMaximum notifications depend on the axis
                // having come from CreateAxes.
                NumericYAxis oldValue = this.YAxis;
                if (value != oldValue)
                {
                    _YAxis = value; 
                    OnPropertyUpdated(YAxisPropertyName, oldValue, this.YAxis); 
                }
            }
        }
        #endregion

        #region YAxisFavorLabellingScaleEnd

        private const string YAxisFavorLabellingScaleEndPropertyName = "YAxisFavorLabellingScaleEnd";

        
        /// <summary>
        /// Starts true, matching the widget default attribute. The value reaches the axis in two
        /// ways: InitializeYAxis copies it on, and a later change is pushed by the
        /// FavorLabellingScaleEnd case in OnPropertyUpdated.
        /// </summary>
        private bool _YAxisFavorLabellingScaleEnd = true;

        /// <summary>
        /// Gets or sets whether to attempt to label the end of the axis.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool YAxisFavorLabellingScaleEnd
        {
            get
            {
                return this._YAxisFavorLabellingScaleEnd;
            }
            set
            {
                bool oldValue = this.YAxisFavorLabellingScaleEnd;

                if (value != oldValue)
                {
                    this._YAxisFavorLabellingScaleEnd = value;
                    this.OnPropertyUpdated(YAxisFavorLabellingScaleEndPropertyName, oldValue, this.YAxisFavorLabellingScaleEnd);
                }
            }
        }
        #endregion YAxisFavorLabellingScaleEnd

        #region XAxisFavorLabellingScaleEnd

        private const string XAxisFavorLabellingScaleEndPropertyName = "XAxisFavorLabellingScaleEnd";

        
        /// <summary>
        /// Starts true; InitializeXAxis copies it onto the X axis, and later changes are forwarded
        /// through OnPropertyUpdated.
        /// </summary>
        private bool _XAxisFavorLabellingScaleEnd = true;

        /// <summary>
        /// Gets or sets whether to attempt to label the end of the axis.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool XAxisFavorLabellingScaleEnd
        {
            get
            {
                return this._XAxisFavorLabellingScaleEnd;
            }
            set
            {
                bool oldValue = this.XAxisFavorLabellingScaleEnd;

                if (value != oldValue)
                {
                    this._XAxisFavorLabellingScaleEnd = value;
                    this.OnPropertyUpdated(XAxisFavorLabellingScaleEndPropertyName, oldValue, this.XAxisFavorLabellingScaleEnd);
                }
            }
        }
        #endregion XAxisFavorLabellingScaleEnd

        #region YAxisAutoRangeBufferMode
        private const string YAxisAutoRangeBufferModePropertyName = "YAxisAutoRangeBufferMode";
        /// <summary>
        /// Has no initializer, so it holds the enum's zero value until set. Only a change of value
        /// causes OnPropertyUpdated to copy it to YAxis.AutoRangeBufferMode.
        /// </summary>
        private AxisRangeBufferMode _YAxisAutoRangeBufferMode;
        /// <summary>
        /// Gets or sets what method should be used to adjust the minimum and maximum values calculated for this axis to create a buffer around the visible data
        /// </summary>     
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute("auto")]
        public AxisRangeBufferMode YAxisAutoRangeBufferMode
        {
            get
            {
                return this._YAxisAutoRangeBufferMode;
            }
            set
            {
                AxisRangeBufferMode oldValue = this.YAxisAutoRangeBufferMode;
                if (value != oldValue)
                {
                    this._YAxisAutoRangeBufferMode = value;
                    OnPropertyUpdated(YAxisAutoRangeBufferModePropertyName, oldValue, this.YAxisAutoRangeBufferMode);
                }
            }
        }
        #endregion YAxisAutoRangeBufferMode

        #region XAxisAutoRangeBufferMode
        private const string XAxisAutoRangeBufferModePropertyName = "XAxisAutoRangeBufferMode";
        /// <summary>
        /// Holds the enum's zero value until assigned; only a differing assignment is pushed to
        /// XAxis.AutoRangeBufferMode.
        /// </summary>
        private AxisRangeBufferMode _XAxisAutoRangeBufferMode;
        /// <summary>
        /// Gets or sets what method should be used to adjust the minimum and maximum values calculated for this axis to create a buffer around the visible data
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute("auto")]
        public AxisRangeBufferMode XAxisAutoRangeBufferMode
        {
            get
            {
                return this._XAxisAutoRangeBufferMode;
            }
            set
            {
                AxisRangeBufferMode oldValue = this.XAxisAutoRangeBufferMode;
                if (value != oldValue)
                {
                    this._XAxisAutoRangeBufferMode = value;
                    OnPropertyUpdated(XAxisAutoRangeBufferModePropertyName, oldValue, this.XAxisAutoRangeBufferMode);
                }
            }
        }
        #endregion XAxisAutoRangeBufferMode

        #region XAxisInterval
        private const string XAxisIntervalPropertyName = "XAxisInterval";
        /// <summary>
        /// Defaults to 0 as a plain double. Because the axis receives the value only when the
        /// setter sees a change, assigning 0 first never touches XAxis.Interval.
        /// </summary>
        private double _XAxisInterval;
        public double XAxisInterval
        {
            get { return _XAxisInterval; }
            set
            {
                // The guard compares doubles with !=, so setting 2.5 twice raises one update,
                // while NaN never equals itself and would raise an update on every assignment.
                double oldValue = this.XAxisInterval;
                if (value != oldValue)
                {
                    _XAxisInterval = value;
                    OnPropertyUpdated(XAxisIntervalPropertyName, oldValue, this.XAxisInterval);
                }
            }
        }
        #endregion XAxisInterval

        #region XAxisMinorInterval
        private const string XAxisMinorIntervalPropertyName = "XAxisMinorInterval";
        /// <summary>
        /// Defaults to 0; a change is copied to XAxis.MinorInterval by OnPropertyUpdated.
        /// </summary>
        private double _XAxisMinorInterval;
        public double XAxisMinorInterval
        {
            get { return _XAxisMinorInterval; }
            set
            {
                double oldValue = this.XAxisMinorInterval;
                if (value != oldValue)
                {
                    _XAxisMinorInterval = value;
                    OnPropertyUpdated(XAxisMinorIntervalPropertyName, oldValue, this.XAxisMinorInterval);
                }
            }
        }
        #endregion XAxisMinorInterval

        #region YAxisInterval
        private const string YAxisIntervalPropertyName = "YAxisInterval";
        /// <summary>
        /// Defaults to 0; a change is copied to YAxis.Interval by OnPropertyUpdated.
        /// </summary>
        private double _YAxisInterval;
        public double YAxisInterval
        {
            get { return _YAxisInterval; }
            set
            {
                double oldValue = this.YAxisInterval;
                if (value != oldValue)
                {
                    _YAxisInterval = value;
                    OnPropertyUpdated(YAxisIntervalPropertyName, oldValue, this.YAxisInterval);
                }
            }
        }
        #endregion YAxisInterval

        #region YAxisIsLogarithmic
        private const string YAxisIsLogarithmicPropertyName = "YAxisIsLogarithmic";
        /// <summary>
        /// Defaults to false. It is copied to the axis on change and again by ResetAxes, which
        /// overwrites any logarithmic mode that RepopulateAxisBasedOn switched on.
        /// </summary>
        private bool _YAxisIsLogarithmic;
        public bool YAxisIsLogarithmic
        {
            get { return _YAxisIsLogarithmic; }
            set
            {
                bool oldValue = this.YAxisIsLogarithmic;
                if (value != oldValue)
                {
                    _YAxisIsLogarithmic = value;
                    OnPropertyUpdated(YAxisIsLogarithmicPropertyName, oldValue, this.YAxisIsLogarithmic);
                }
            }
        }
        #endregion YAxisIsLogarithmic

        #region YAxisLogarithmBase

        private const string YAxisLogarithmBasePropertyName = "YAxisLogarithmBase";

        /// <summary>
        /// Defaults to 10. ResetAxes writes this value back onto the axis, undoing the fixed base
        /// of 10 that RepopulateAxisBasedOn applies for logarithmic series.
        /// </summary>
        private int _YAxisLogarithmBase = 10;

        /// <summary>
        /// Gets or sets for this specific axis the base for the logarithm used to create tick values. Changing this value will trigger Y axis range calculations.
        /// </summary>	
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(10)]
        public int YAxisLogarithmBase
        {
            get
            {
                return this._YAxisLogarithmBase;
            }
            set
            {
                int oldValue = this.YAxisLogarithmBase;

                if (value != oldValue)
                {
                    this._YAxisLogarithmBase = value;
                    this.OnPropertyUpdated(YAxisLogarithmBasePropertyName, oldValue, this.YAxisLogarithmBase);
                }
            }
        }


        #endregion YAxisLogarithmBase

        #region YAxisMinimumValue

        private const string YAxisMinimumValuePropertyName = "YAxisMinimumValue";

        
        /// <summary>
        /// NaN is the unset marker, matching the widget default attribute. A change is copied to
        /// YAxis.MinimumValue through OnPropertyUpdated.
        /// </summary>
        private double _YAxisMinimumValue = double.NaN;

        /// <summary>
        /// Gets or sets the value for the minimum value for the range for this axis. Changing this value will trigger Y axis range calculations.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(double.NaN)]
        public double YAxisMinimumValue
        {
            get
            {

                return this._YAxisMinimumValue;
            }
            set
            {
                double oldValue = this.YAxisMinimumValue;

                // Since NaN != NaN is true, assigning NaN while the field already holds NaN still
                // passes this check and re-sends NaN to the axis. For example, 5 != 5 is false and
                // is skipped, but NaN != NaN is true.
                if (value != oldValue)
                {
                    this._YAxisMinimumValue = value;
                    this.OnPropertyUpdated(YAxisMinimumValuePropertyName, oldValue, this.YAxisMinimumValue);
                }
            }
        }


        #endregion YAxisMinimumValue

        #region YAxisMaximumValue

        private const string YAxisMaximumValuePropertyName = "YAxisMaximumValue";

        
        /// <summary>
        /// NaN marks the maximum as unset; a change, including NaN to NaN as described for the
        /// minimum, is copied to YAxis.MaximumValue.
        /// </summary>
        private double _YAxisMaximumValue = double.NaN;

        /// <summary>
        /// Gets or sets the value for the maximum value for the range for this axis. Changing this value will trigger Y axis range calculations.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(double.NaN)]
        public double YAxisMaximumValue
        {
            get
            {

                return this._YAxisMaximumValue;
            }
            set
            {
                double oldValue = this.YAxisMaximumValue;

                if (value != oldValue)
                {
                    this._YAxisMaximumValue = value;
                    this.OnPropertyUpdated(YAxisMaximumValuePropertyName, oldValue, this.YAxisMaximumValue);
                }
            }
        }

        #endregion YAxisMaximumValue

        #region YAxisMinorInterval
        private const string YAxisMinorIntervalPropertyName = "YAxisMinorInterval";
        /// <summary>
        /// Defaults to 0; a change is forwarded to YAxis.MinorInterval.
        /// </summary>
        private double _YAxisMinorInterval;
        public double YAxisMinorInterval
        {
            get { return _YAxisMinorInterval; }
            set
            {
                double oldValue = this.YAxisMinorInterval;
                if (value != oldValue)
                {
                    _YAxisMinorInterval = value;
                    OnPropertyUpdated(YAxisMinorIntervalPropertyName, oldValue, this.YAxisMinorInterval);
                }
            }
        }
        #endregion YAxisMinorInterval

        #region XAxisActualMinimum
        /// <summary>
        /// Reads the range the axis currently holds rather than a stored value, so it needs
        /// CreateAxes to have run. Listeners learn of changes through OnXAxisPropertyChanged, which
        /// re-raises the axis's ActualMinimumValue change under this property's name.
        /// </summary>
        public double XAxisActualMinimum
        {
            get
            {
                return XAxis.ActualMinimumValue;
            }
        }
        #endregion XAxisActualMinimum

        #region XAxisActualMaximum
        /// <summary>
        /// Read live from the X axis; change notification comes from the axis's ActualMaximumValue
        /// event, forwarded in OnXAxisPropertyChanged.
        /// </summary>
        public double XAxisActualMaximum
        {
            get
            {
                return XAxis.ActualMaximumValue;
            }
        }
        #endregion XAxisActualMaximum

        #region YAxisActualMinimum
        /// <summary>
        /// Read live from the Y axis; OnYAxisPropertyChanged re-raises the axis's
        /// ActualMinimumValue change under this name.
        /// </summary>
        public double YAxisActualMinimum
        {
            get
            {
                return YAxis.ActualMinimumValue;
            }
        }
        #endregion YAxisActualMinimum

        #region YAxisActualMaximum
        /// <summary>
        /// Read live from the Y axis; notification is forwarded from the axis's ActualMaximumValue
        /// change.
        /// </summary>
        public double YAxisActualMaximum
        {
            get
            {
                return YAxis.ActualMaximumValue;
            }
        }
        #endregion YAxisActualMaximum

        #region XAxisIsLogarithmic
        private const string XAxisIsLogarithmicPropertyName = "XAxisIsLogarithmic";
        /// <summary>
        /// Defaults to false; it is forwarded to XAxis.IsLogarithmic on change and restored onto
        /// the axis by ResetAxes.
        /// </summary>
        private bool _XAxisIsLogarithmic;
        public bool XAxisIsLogarithmic
        {
            get { return _XAxisIsLogarithmic; }
            set
            {
                bool oldValue = this.XAxisIsLogarithmic;
                if (value != oldValue)
                {
                    _XAxisIsLogarithmic = value;
                    OnPropertyUpdated(XAxisIsLogarithmicPropertyName, oldValue, this.XAxisIsLogarithmic);
                }
            }
        }
        #endregion XAxisIsLogarithmic

        #region XAxisLogarithmBase

        private const string XAxisLogarithmBasePropertyName = "XAxisLogarithmBase";

        /// <summary>
        /// Defaults to 10. ResetAxes writes it back onto the X axis after RepopulateAxisBasedOn may
        /// have forced base 10.
        /// </summary>
        private int _XAxisLogarithmBase = 10;

        /// <summary>
        /// Gets or sets for this specific axis the base for the logarithm used to create tick values. Changing this value will trigger X axis range calculations.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(10)]
        public int XAxisLogarithmBase
        {
            get
            {
                return this._XAxisLogarithmBase;
            }
            set
            {
                int oldValue = this.XAxisLogarithmBase;

                if (value != oldValue)
                {
                    this._XAxisLogarithmBase = value;
                    this.OnPropertyUpdated(XAxisLogarithmBasePropertyName, oldValue, this.XAxisLogarithmBase);
                }
            }
        }


        #endregion XAxisLogarithmBase

        #region XAxisMinimumValue

        private const string XAxisMinimumValuePropertyName = "XAxisMinimumValue";

        
        /// <summary>
        /// NaN means no explicit minimum. A changed value is copied to XAxis.MinimumValue, and a
        /// NaN-to-NaN assignment still counts as a change.
        /// </summary>
        private double _XAxisMinimumValue = double.NaN;

        /// <summary>
        /// Gets or sets the value for the minimum value for the range for this axis. Changing this value will trigger X axis range calculations.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(double.NaN)]
        public double XAxisMinimumValue
        {
            get
            {
                return this._XAxisMinimumValue;
            }
            set
            {
                double oldValue = this.XAxisMinimumValue;

                if (value != oldValue)
                {
                    this._XAxisMinimumValue = value;
                    this.OnPropertyUpdated(XAxisMinimumValuePropertyName, oldValue, this.XAxisMinimumValue);
                }
            }
        }


        #endregion XAxisMinimumValue

        #region XAxisMaximumValue

        private const string XAxisMaximumValuePropertyName = "XAxisMaximumValue";

        
        /// <summary>
        /// NaN means no explicit maximum; a changed value is copied to XAxis.MaximumValue.
        /// </summary>
        private double _XAxisMaximumValue = double.NaN;

        /// <summary>
        /// Gets or sets the value for the maximum value for the range for this axis. Changing this value will trigger X axis range calculations.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(double.NaN)]
        public double XAxisMaximumValue
        {
            get
            {
                return this._XAxisMaximumValue;
            }
            set
            {
                double oldValue = this.XAxisMaximumValue;

                if (value != oldValue)
                {
                    this._XAxisMaximumValue = value;
                    this.OnPropertyUpdated(XAxisMaximumValuePropertyName, oldValue, this.XAxisMaximumValue);
                }
            }
        }

        #endregion XAxisMaximumValue

        #region XAxisAbbreviateLargeNumbers

        private const string XAxisAbbreviateLargeNumbersPropertyName = "XAxisAbbreviateLargeNumbers";

        
        /// <summary>
        /// Starts true. InitializeXAxis applies it, and later changes go through OnXAxis in
        /// OnPropertyUpdated rather than a direct field access.
        /// </summary>
        private bool _XAxisAbbreviateLargeNumbers = true;

        /// <summary>
        /// Gets or sets whether to abbreviate large numerical values in the axis labels for more concise tick labels.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool XAxisAbbreviateLargeNumbers
        {
            get
            {
                return this._XAxisAbbreviateLargeNumbers;
            }
            set
            {
                bool oldValue = this.XAxisAbbreviateLargeNumbers;

                if (value != oldValue)
                {
                    this._XAxisAbbreviateLargeNumbers = value;
                    this.OnPropertyUpdated(XAxisAbbreviateLargeNumbersPropertyName, oldValue, this.XAxisAbbreviateLargeNumbers);
                }
            }
        }
        #endregion XAxisAbbreviateLargeNumbers

        #region YAxisAbbreviateLargeNumbers

        private const string YAxisAbbreviateLargeNumbersPropertyName = "YAxisAbbreviateLargeNumbers";

        
        /// <summary>
        /// Starts true; applied by InitializeYAxis, with later changes routed through OnYAxis.
        /// </summary>
        private bool _YAxisAbbreviateLargeNumbers = true;

        /// <summary>
        /// Gets or sets whether to abbreviate large numerical values in the axis labels for more concise tick labels.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool YAxisAbbreviateLargeNumbers
        {
            get
            {
                return this._YAxisAbbreviateLargeNumbers;
            }
            set
            {
                bool oldValue = this.YAxisAbbreviateLargeNumbers;

                if (value != oldValue)
                {
                    this._YAxisAbbreviateLargeNumbers = value;
                    this.OnPropertyUpdated(YAxisAbbreviateLargeNumbersPropertyName, oldValue, this.YAxisAbbreviateLargeNumbers);
                }
            }
        }
        #endregion YAxisAbbreviateLargeNumbers

        #region MarkerCollision

        /// <summary>
        /// The name of the MarkerCollision property
        /// </summary>
        protected const string MarkerCollisionPropertyName = "MarkerCollision";


        /// <summary>
        /// Holds the enum's zero value until set. It is copied onto each ScatterBase series when
        /// the series is created and by ApplyMarkers.
        /// </summary>
        private CollisionAvoidanceType _MarkerCollision;

        public CollisionAvoidanceType MarkerCollision
        {
            get
            {

                return this._MarkerCollision;
            }
            set
            {

                // Compares against the backing field directly. A change re-runs ApplyMarkers for
                // every data series through the MarkerCollision case in OnPropertyUpdated.
                var oldValue = this._MarkerCollision;
                if (value != oldValue)
                {
                    this._MarkerCollision = value;
                    OnPropertyUpdated(MarkerCollisionPropertyName, oldValue, this._MarkerCollision);
                }
            }
        }

        #endregion MarkerCollision

        #endregion //Properties

        #region Methods

        #region Public

        public CartesianChart()
            : base()
        {
        }

        /// <summary>
        /// The primary suggestion maps to the X axis and the secondary to the Y axis. A logarithmic
        /// suggestion switches the axis to logarithmic with base 10, ignoring XAxisLogarithmBase or
        /// YAxisLogarithmBase. Nothing here turns logarithmic mode off, and the chart-level
        /// XAxisIsLogarithmic and YAxisIsLogarithmic stay unchanged, so they can read false while
        /// the axis is logarithmic.
        /// </summary>
        protected override void RepopulateAxisBasedOn(DataSeries ds)
        {
            if (ds.SuggestedPrimaryAxis == DataSeriesAxisType.Logarithmic)
            {
                XAxis.IsLogarithmic = true;
                XAxis.LogarithmBase = 10;
            }
            if (ds.SuggestedSecondaryAxis == DataSeriesAxisType.Logarithmic)
            {
                YAxis.IsLogarithmic = true;
                YAxis.LogarithmBase = 10;
            }
        }

        /// <summary>
        /// Adds to the base checks: a series passes only if both its primary and secondary
        /// suggested axis types are Linear or Logarithmic. Any other type on either side rejects
        /// it, since these charts have only numeric axes.
        /// </summary>
        protected override bool IsValid(DataSeries ds)
        {
            if (!base.IsValid(ds))
            {
                return false;
            }
            if (ds.SuggestedPrimaryAxis != DataSeriesAxisType.Linear &&
                ds.SuggestedPrimaryAxis != DataSeriesAxisType.Logarithmic)
            {
                return false;
            }
            if (ds.SuggestedSecondaryAxis != DataSeriesAxisType.Linear &&
                ds.SuggestedSecondaryAxis != DataSeriesAxisType.Logarithmic)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// Copies the chart-level logarithm settings back onto both axes. This is the only place
        /// that clears a logarithmic mode set by RepopulateAxisBasedOn.
        /// </summary>
        protected override void ResetAxes()
        {
            XAxis.IsLogarithmic = XAxisIsLogarithmic;
            YAxis.IsLogarithmic = YAxisIsLogarithmic;
            XAxis.LogarithmBase = XAxisLogarithmBase;
            YAxis.LogarithmBase = YAxisLogarithmBase;
        }

        #endregion

        #region Protected



        /// <summary>
        /// Maps the resolved type to a factory. Point, Line and Spline share
        /// CreateScatterBasicSeries; ScatterBubble, ScatterHeatDensity, ScatterArea and
        /// ScatterTrend each have their own builder. Any other type leaves series null, and null is
        /// returned without axes attached.
        /// </summary>
        protected override Series CreateSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            Series series = null;
            if (resolvedSeries == DataSeriesType.Point ||
                resolvedSeries == DataSeriesType.Line ||
                resolvedSeries == DataSeriesType.Spline)
            {
                series = CreateScatterBasicSeries(ds, resolvedSeries);
            }
            else if (resolvedSeries == DataSeriesType.ScatterBubble)
            {
                series = CreateScatterBubbleSeries(ds);
            }
            else if (resolvedSeries == DataSeriesType.ScatterHeatDensity)
            {
                series = CreateScatterHDSeries(ds);
            }
            else if (resolvedSeries == DataSeriesType.ScatterArea)
            {
                series = CreateScatterAreaSeries(ds);
            }
            else if (resolvedSeries == DataSeriesType.ScatterTrend)
            {
                series = CreateScatterContourSeries(ds);
            }
            // The checks run in order, so a series that is a ScatterBase never reaches the later
            // branches. Only the ScatterBase branch also copies the marker limit and collision
            // mode; the other two branches attach the axes only. A null series matches none of the
            // checks.
            if (series is ScatterBase)
            {
                (series as ScatterBase).XAxis = XAxis;
                (series as ScatterBase).YAxis = YAxis;
                (series as ScatterBase).MaximumMarkers = MarkerMaxCount;
                (series as ScatterBase).MarkerCollisionAvoidance = MarkerCollision;
            }
            else if (series is ScatterTriangulationSeries)
            {
                (series as ScatterTriangulationSeries).XAxis = XAxis;
                (series as ScatterTriangulationSeries).YAxis = YAxis;

            }
            else if (series is HighDensityScatterSeries)
            {
                (series as HighDensityScatterSeries).XAxis = XAxis;
                (series as HighDensityScatterSeries).YAxis = YAxis;

            }
            return series;
        }

        /// <summary>
        /// Line and Spline get their specific scatter types. Every other value passed here, which
        /// from CreateSeries can only be Point, falls through to a plain ScatterSeries. X and Y
        /// member paths come from the series' XValue and YValue intents.
        /// </summary>
        private Series CreateScatterBasicSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            ScatterBase scatter;
            if (resolvedSeries == DataSeriesType.Line)
            {
                scatter = new ScatterLineSeries();
            }
            else if (resolvedSeries == DataSeriesType.Spline)
            {
                scatter = new ScatterSplineSeries();
            }
            else
            {
                scatter = new ScatterSeries();
            }
            scatter.XMemberPath = ds.GetMemberPathFor(DataSeriesIntent.XValue);
            scatter.YMemberPath = ds.GetMemberPathFor(DataSeriesIntent.YValue);
            return scatter;
        }

        /// <summary>
        /// The heat colours run from the series' palette colour, chosen by its index, at the low
        /// end to black at the high end. Mouse-over is enabled on the series.
        /// </summary>
        private Series CreateScatterHDSeries(DataSeries ds)
        {
            HighDensityScatterSeries scatter = new HighDensityScatterSeries();
            scatter.XMemberPath = ds.GetMemberPathFor(DataSeriesIntent.XValue);
            scatter.YMemberPath = ds.GetMemberPathFor(DataSeriesIntent.YValue);
            scatter.HeatMinimumColor = GetPaletteColor(ds.Index);
            scatter.HeatMaximumColor = ColorUtil.FromString("Black");
            scatter.MouseOverEnabled = true;
            return scatter;
        }

        /// <summary>
        /// The brush scale is built from the series' palette colour before the fill hint is
        /// checked. When the series has no Fill hint the scale goes unused and the bubbles keep
        /// their default fill.
        /// </summary>
        private Series CreateScatterBubbleSeries(DataSeries ds)
        {
            Color color = GetPaletteColor(ds.Index);
            ValueBrushScale vc = new ValueBrushScale();
            vc.Brushes = GetPaletteBrushes(color);

            var bubble = new BubbleSeries();
            bubble.XMemberPath = ds.GetMemberPathFor(DataSeriesIntent.XValue);
            bubble.YMemberPath = ds.GetMemberPathFor(DataSeriesIntent.YValue);
            bubble.LabelMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Label);
            bubble.RadiusMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Size);

            // Bubble radii are scaled into the range 10 to 50. For example, the smallest Size
            // value in the data maps toward 10 and the largest toward 50.
            bubble.RadiusScale = new SizeScale() { MinimumValue = 10.0, MaximumValue = 50.0 };
            // The fill scale and fill member path are set together, only when a Fill intent is
            // present.
            if (ds.HasMatchingHint(DataSeriesIntent.Fill))
            {
                bubble.FillScale = vc;
                bubble.FillMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Fill);
            }
            return bubble;
        }

        /// <summary>
        /// Builds a contour series coloured by a value column, using the same palette-based brush
        /// scale as the bubble series.
        /// </summary>
        private Series CreateScatterContourSeries(DataSeries ds)
        {
            Color color = GetPaletteColor(ds.Index);
            ValueBrushScale vc = new ValueBrushScale();
            vc.Brushes = GetPaletteBrushes(color);

            var contour = new ScatterContourSeries();
            contour.XMemberPath = ds.GetMemberPathFor(DataSeriesIntent.XValue);
            contour.YMemberPath = ds.GetMemberPathFor(DataSeriesIntent.YValue);
            // Depth takes priority over Fill. With both hints present, the contour values come
            // from the Depth column; with neither, no fill scale or value path is set.
            if (ds.HasMatchingHint(DataSeriesIntent.Depth))
            {
                contour.FillScale = vc;
                contour.ValueMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Depth);
            }
            else if (ds.HasMatchingHint(DataSeriesIntent.Fill))
            {
                contour.FillScale = vc;
                contour.ValueMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Fill);
            }
            return contour;
        }

        /// <summary>
        /// Colours the area with an HSV-interpolated palette built from the series' palette colour.
        /// The area is drawn at 0.6 opacity so overlapping areas stay visible.
        /// </summary>
        private Series CreateScatterAreaSeries(DataSeries ds)
        {
            Color color = GetPaletteColor(ds.Index);
            CustomPaletteColorScale ccs = new CustomPaletteColorScale();
            ccs.InterpolationMode = ColorScaleInterpolationMode.InterpolateHSV;
            ccs.Palette = GetPaletteColors(color);

            ScatterAreaSeries area = new ScatterAreaSeries();
            area.XMemberPath = ds.GetMemberPathFor(DataSeriesIntent.XValue);
            area.YMemberPath = ds.GetMemberPathFor(DataSeriesIntent.YValue);
            area.Opacity = 0.6;
            // Here Fill takes priority over Depth, the reverse of the contour series. A data
            // series carrying both hints therefore colours an area chart by Fill but a contour
            // chart by Depth.
            if (ds.HasMatchingHint(DataSeriesIntent.Fill))
            {
                area.ColorMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Fill);
                area.ColorScale = ccs;
            }
            else if (ds.HasMatchingHint(DataSeriesIntent.Depth))
            {
                area.ColorMemberPath = ds.GetMemberPathFor(DataSeriesIntent.Depth);
                area.ColorScale = ccs;
            }
            return area;
        }

        /// <summary>
        /// Returns the field directly, so it is null until CreateAxes has run.
        /// </summary>
        protected override Axis GetXAxis()
        {
            return XAxis;
        }

        protected override Axis GetYAxis()
        {
            return YAxis;
        }

        /// <summary>
        /// Creates both axes and names them "xAxis" and "yAxis". It subscribes to each axis's
        /// PropertyChanged so the actual-range properties can raise notifications. Assigning
        /// through the XAxis and YAxis setters also raises property updates for the axes
        /// themselves.
        /// </summary>
        protected override void CreateAxes()
        {
            XAxis = new NumericXAxis();
            XAxis.Name = "xAxis";
            XAxis.PropertyChanged += OnXAxisPropertyChanged;
            YAxis = new NumericYAxis();
            YAxis.Name = "yAxis";
            YAxis.PropertyChanged += OnYAxisPropertyChanged;
            // Ensures each axis has label settings, so code that configures labels can rely on a
            // non-null object. Existing settings are kept.
            if (XAxis.LabelSettings == null)
            {
                XAxis.LabelSettings = new AxisLabelSettings();
            }
            if (YAxis.LabelSettings == null)
            {
                YAxis.LabelSettings = new AxisLabelSettings();
            }
        }

        /// <summary>
        /// Forwards only the two actual-range changes from the X axis, renaming them to the chart's
        /// XAxisActualMinimum and XAxisActualMaximum. All other axis property names are ignored.
        /// </summary>
        protected virtual void OnXAxisPropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            switch (e.PropertyName)
            {
                case "ActualMinimumValue":
                    {
                        RaisePropertyChanged("XAxisActualMinimum");
                        break;
                    }
                case "ActualMaximumValue":
                    {
                        RaisePropertyChanged("XAxisActualMaximum");
                        break;
                    }
            }
        }

        /// <summary>
        /// Mirrors the X handler for the Y axis. ActualMinimumValue and ActualMaximumValue become
        /// YAxisActualMinimum and YAxisActualMaximum; other names are ignored.
        /// </summary>
        protected virtual void OnYAxisPropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            switch (e.PropertyName)
            {
                case "ActualMinimumValue":
                    {
                        RaisePropertyChanged("YAxisActualMinimum");
                        break;
                    }
                case "ActualMaximumValue":
                    {
                        RaisePropertyChanged("YAxisActualMaximum");
                        break;
                    }
            }
        }

        /// <summary>
        /// Acts only on ScatterBase series; any other series, including a null one, is left
        /// unchanged. The marker type is resolved per series and index, while the collision mode
        /// and maximum marker count come from the chart.
        /// </summary>
        protected override void ApplyMarkers(Series series, int index)
        {
            ScatterBase s = series as ScatterBase;
            if (s != null)
            {
                s.MarkerCollisionAvoidance = MarkerCollision;
                s.MarkerType = ResolveMarkerType(series, index);
                s.MaximumMarkers = MarkerMaxCount;
            }
        }

        /// <summary>
        /// Runs the base initialization first, then applies the number-abbreviation and
        /// end-labelling options. The cast requires the axis to be a NumericYAxis, as CreateAxes
        /// produces, and would throw an InvalidCastException for any other axis type.
        /// </summary>
        protected override void InitializeYAxis(Axis yAxis)
        {
            base.InitializeYAxis(yAxis);
            ((NumericYAxis)yAxis).AbbreviateLargeNumbers = this.YAxisAbbreviateLargeNumbers;
            ((NumericYAxis)yAxis).FavorLabellingScaleEnd = this.YAxisFavorLabellingScaleEnd;

        }
        /// <summary>
        /// Same order as the Y version: base setup first, then the two label options. The axis must
        /// be a NumericXAxis for the cast to succeed.
        /// </summary>
        protected override void InitializeXAxis(Axis xAxis)
        {
            base.InitializeXAxis(xAxis);
            ((NumericXAxis)xAxis).AbbreviateLargeNumbers = this.XAxisAbbreviateLargeNumbers;
            ((NumericXAxis)xAxis).FavorLabellingScaleEnd = this.XAxisFavorLabellingScaleEnd;
        }

        /// <summary>
        /// Lets the base react first, then pushes the changed chart-level value onto the matching
        /// axis. Because the property setters call this only on a real change, each axis assignment
        /// happens once per change. Most cases write to XAxis or YAxis directly and so assume
        /// CreateAxes has run. Names with no case, such as "XAxis" or "MarkerMaxCount", are left to
        /// the base.
        /// </summary>
        protected override void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
        {
            base.OnPropertyUpdated(propertyName, oldValue, newValue);

            switch (propertyName)
            {
                case XAxisIntervalPropertyName:
                    {
                        XAxis.Interval = XAxisInterval;
                        break;
                    }
                case YAxisIntervalPropertyName:
                    {
                        YAxis.Interval = YAxisInterval;
                        break;
                    }

                case XAxisFavorLabellingScaleEndPropertyName:
                    {
                        XAxis.FavorLabellingScaleEnd = XAxisFavorLabellingScaleEnd;
                        break;
                    }
                case YAxisFavorLabellingScaleEndPropertyName:
                    {
                        YAxis.FavorLabellingScaleEnd = YAxisFavorLabellingScaleEnd;
                        break;
                    }
                case XAxisAutoRangeBufferModePropertyName:
                    {
                        XAxis.AutoRangeBufferMode = XAxisAutoRangeBufferMode;
                        break;
                    }
                case YAxisAutoRangeBufferModePropertyName:
                    {
                        YAxis.AutoRangeBufferMode = YAxisAutoRangeBufferMode;
                        break;
                    }
                case XAxisMinorIntervalPropertyName:
                    {
                        XAxis.MinorInterval = XAxisMinorInterval;
                        break;
                    }
                case YAxisMinorIntervalPropertyName:
                    {
                        YAxis.MinorInterval = YAxisMinorInterval;
                        break;
                    }
                case XAxisIsLogarithmicPropertyName:
                    {
                        XAxis.IsLogarithmic = XAxisIsLogarithmic;
                        break;
                    }
                case YAxisIsLogarithmicPropertyName:
                    {
                        YAxis.IsLogarithmic = YAxisIsLogarithmic;
                        break;
                    }
                case XAxisLogarithmBasePropertyName:
                    {
                        XAxis.LogarithmBase = XAxisLogarithmBase;
                        break;
                    }
                case YAxisLogarithmBasePropertyName:
                    {
                        YAxis.LogarithmBase = YAxisLogarithmBase;
                        break;
                    }
                case XAxisMinimumValuePropertyName:
                    {
                        XAxis.MinimumValue = XAxisMinimumValue;
                        break;
                    }
                case YAxisMinimumValuePropertyName:
                    {
                        YAxis.MinimumValue = YAxisMinimumValue;
                        break;
                    }
                case XAxisMaximumValuePropertyName:
                    {
                        XAxis.MaximumValue = XAxisMaximumValue;
                        break;
                    }
                case YAxisMaximumValuePropertyName:
                    {
                        YAxis.MaximumValue = YAxisMaximumValue;
                        break;
                    }
                case MarkerCollisionPropertyName:
                    {
                        // Re-applies marker settings to every data series with its index;
                        // ApplyMarkers skips any series that is not a ScatterBase.
                        ForEachDataSeries((series, i) => ApplyMarkers(series, i));
                        break;
                    }
                case XAxisAbbreviateLargeNumbersPropertyName:
                    {
                        // Unlike the other cases, this one goes through OnXAxis with a callback
                        // and does not read the XAxis field. The callback casts the axis it
                        // receives to NumericXAxis.
                        OnXAxis((axis) => ((NumericXAxis)axis).AbbreviateLargeNumbers = this.XAxisAbbreviateLargeNumbers);                        
                        break;
                    }
                case YAxisAbbreviateLargeNumbersPropertyName:
                    {
                        // Routed through OnYAxis with a callback that casts the axis it receives
                        // to NumericYAxis before setting the abbreviation flag.
                        OnYAxis((axis) => ((NumericYAxis)axis).AbbreviateLargeNumbers = this.YAxisAbbreviateLargeNumbers);                        
                        break;
                    }
            }
        }

        /// <summary>
        /// Adds no handling of its own and defers entirely to the base; the axis forwarding for
        /// this class lives in OnPropertyUpdated.
        /// </summary>
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// Defers entirely to the base implementation; no property name gets extra handling here.
        /// </summary>
        protected override void PropertyUpdatedOverridePlatform(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverridePlatform(propertyName, oldValue, newValue);
        }



        #endregion

        #endregion //Methods


    }
}
