/*
 * Plots data series against a category X axis and a numeric Y axis, and builds one
 * horizontal-anchored category series for each data series. Each public setting lives in a plain
 * backing field. Its setter calls OnPropertyUpdated only when the value changes, and the override
 * at the end routes each change name to the X axis, the Y axis, every category series in
 * DataChart, the XamDataChart itself, or a full series rebuild. InitializeChart, InitializeSeries,
 * InitializeXAxis and InitializeYAxis copy current values onto newly created objects, so a new
 * setting often needs both an Initialize step and an OnPropertyUpdated case. Changes to the axes'
 * actual ranges come back out as chart property notifications.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Windows.Documents;
using System.Windows.Shapes;
using System.Windows.Threading;
using System.Windows.Interop;
using System.Windows.Controls.Primitives;

namespace Infragistics.Reveal.Controls.Charts
{
    [WpfWidget("XamCategoryChart")]
    [WidgetElement]
    [XamWidget("CategoryChartView")]
    [UwpWidget("XamCategoryChart")]
    [XamWrapperWidget("XamCategoryChart")]
    [XamWrapper]
    [WidgetDependencyProperty]
	[TSImportModule("igniteui-core/type", "TypeRegistrar")]
	[TSImportModule("igniteui-core/Brush", "Brush")]
    [WFWidget("UltraCategoryChart", IsLicensed = true)]
    internal class CategoryChart : XYChart
    {
        /// <summary>
        /// Each setting pairs a name constant with a backing field. The constant is the key that
        /// OnPropertyUpdated switches on, so renaming one constant without the matching case stops
        /// that setting from reaching its target. Under the Auto chart type, GetSeriesType and
        /// SeriesFromChartType defer to each data series' suggested type.
        /// </summary>
        private const string ChartTypePropertyName = "ChartType";
        private CategoryChartType _ChartType = CategoryChartType.Auto;
        private const string MarkerCollisionAvoidancePropertyName = "MarkerCollisionAvoidance";
        /// <summary>
        /// Omit matches the WidgetDefaultString("omit") on the property. InitializeSeries and
        /// ApplyMarkers copy it onto each category series, and the MarkerCollisionAvoidance case in
        /// OnPropertyUpdated updates series that already exist.
        /// </summary>
        private CategorySeriesMarkerCollisionAvoidance _MarkerCollisionAvoidance = CategorySeriesMarkerCollisionAvoidance.Omit;
        private const string IsSplineShapePartOfRangePropertyName = "IsSplineShapePartOfRange";
        private bool _IsSplineShapePartOfRange = false;
        private const string IsTransitionInEnabledPropertyName = "IsTransitionInEnabled";
        /// <summary>
        /// Transitions start enabled. Together with the mode and speed fields below, this value is
        /// pushed onto every HorizontalAnchoredCategorySeries when it is initialized and again
        /// whenever the setting changes.
        /// </summary>
        private bool _IsTransitionInEnabled = true;
        private const string TransitionInModePropertyName = "TransitionInMode";
        private CategoryTransitionInMode _TransitionInMode = CategoryTransitionInMode.Auto;
        private const string TransitionInSpeedTypePropertyName = "TransitionInSpeedType";
        private TransitionInSpeedType _TransitionInSpeedType = TransitionInSpeedType.Auto;
        private const string XAxisIntervalPropertyName = "XAxisInterval";
        /// <summary>
        /// OnPropertyUpdated copies each of these X axis numbers onto the CategoryXAxis when its
        /// setter sees a change.
        /// </summary>
        private double _XAxisInterval = 0;
        private const string XAxisMinorIntervalPropertyName = "XAxisMinorInterval";
        private double _XAxisMinorInterval = 0;
        private const string XAxisGapPropertyName = "XAxisGap";
        private double _XAxisGap = 0;
        private const string XAxisMinimumGapSizePropertyName = "XAxisMinimumGapSize";
        private double _XAxisMinimumGapSize = 0;
        private const string XAxisMaximumGapPropertyName = "XAxisMaximumGap";
        /// <summary>
        /// The maximum gap defaults to 1, unlike the other X axis spacing values, which start at 0;
        /// WidgetDefaultNumber(1) on the property must stay in step with this field.
        /// </summary>
        private double _XAxisMaximumGap = 1;
        private const string XAxisOverlapPropertyName = "XAxisOverlap";
        private double _XAxisOverlap = 0;
        private const string YAxisIntervalPropertyName = "YAxisInterval";
        /// <summary>
        /// NaN is the starting value. In C#, NaN != NaN is true, so assigning NaN while the field
        /// already holds NaN still passes the setter's inequality check and raises an update that
        /// sets the axis Interval to NaN again.
        /// </summary>
        private double _YAxisInterval = double.NaN;

        protected const string AutoMarginAndAngleUpdateModePropertyName = "AutoMarginAndAngleUpdateMode";
        /// <summary>
        /// Starts as SizeChanging, matching the WidgetDefaultString on the property.
        /// InitializeChart copies it to the XamDataChart, and OnPropertyUpdated pushes later
        /// changes through OnDataChart.
        /// </summary>
        private AutoMarginsAndAngleUpdateMode _AutoMarginAndAngleUpdateMode = AutoMarginsAndAngleUpdateMode.SizeChanging;

        protected const string ShouldAutoExpandMarginForInitialLabelsPropertyName = "ShouldAutoExpandMarginForInitialLabels";
        /// <summary>
        /// Besides being copied to the XamDataChart, this flag decides whether
        /// RepopulateSeriesFromDataAdapter asks the chart to recalculate its margin auto-expansion
        /// after every series rebuild.
        /// </summary>
        private bool _ShouldAutoExpandMarginForInitialLabels = true;

        protected const string ShouldConsiderAutoRotationForInitialLabelsPropertyName = "ShouldConsiderAutoRotationForInitialLabels";
        private bool _ShouldConsiderAutoRotationForInitialLabels = true;

        protected const string AutoExpandMarginExtraPaddingPropertyName = "AutoExpandMarginExtraPadding";
        /// <summary>
        /// Both margin limits are passed through DeviceUtils.ToPixelUnits when the chart is
        /// constructed, so the stored numbers may differ from the 2 and 60 in the
        /// WidgetDefaultNumber attributes; both properties carry TreatAsDP.
        /// </summary>
        private double _AutoExpandMarginExtraPadding = DeviceUtils.ToPixelUnits(2);

        protected const string AutoExpandMarginMaximumValuePropertyName = "AutoExpandMarginMaximumValue";
        private double _AutoExpandMarginMaximumValue = DeviceUtils.ToPixelUnits(60);

        private const string YAxisFavorLabellingScaleEndPropertyName = "YAxisFavorLabellingScaleEnd";
        /// <summary>
        /// InitializeYAxis copies this onto the NumericYAxis when the axis is set up, and the
        /// YAxisFavorLabellingScaleEnd case copies later changes.
        /// </summary>
        private bool _YAxisFavorLabellingScaleEnd = true;

        private const string XAxisEnhancedIntervalPreferMoreCategoryLabelsPropertyName = "XAxisEnhancedIntervalPreferMoreCategoryLabels";
        /// <summary>
        /// The X axis prefers more category labels by default and the Y axis does not; each flag
        /// reaches its axis in InitializeXAxis or InitializeYAxis and again through OnXAxis or
        /// OnYAxis when it changes.
        /// </summary>
        private bool _XAxisEnhancedIntervalPreferMoreCategoryLabels = true;
        private const string YAxisEnhancedIntervalPreferMoreCategoryLabelsPropertyName = "YAxisEnhancedIntervalPreferMoreCategoryLabels";
        private bool _YAxisEnhancedIntervalPreferMoreCategoryLabels = false;
        private const string YAxisAutoRangeBufferModePropertyName = "YAxisAutoRangeBufferMode";
        /// <summary>
        /// Sent to YAxis.AutoRangeBufferMode only from the OnPropertyUpdated case, when the setter
        /// sees a change.
        /// </summary>
        private AxisRangeBufferMode _YAxisAutoRangeBufferMode = AxisRangeBufferMode.Auto;

        private const string YAxisIsLogarithmicPropertyName = "YAxisIsLogarithmic";
        /// <summary>
        /// ResetAxes writes this flag and the base below back onto YAxis. RepopulateAxisBasedOn can
        /// force logarithmic base 10 on the axis without changing these fields, so the user's
        /// choice can be restored later.
        /// </summary>
        private bool _YAxisIsLogarithmic = false;

        private const string YAxisLogarithmBasePropertyName = "YAxisLogarithmBase";
        private int _YAxisLogarithmBase = 10;

        private const string YAxisMinimumValuePropertyName = "YAxisMinimumValue";
        /// <summary>
        /// NaN is the starting value for both Y limits; the setters compare with !=, so the NaN
        /// rule described for _YAxisInterval applies here too.
        /// </summary>
        private double _YAxisMinimumValue = double.NaN;

        private const string YAxisMaximumValuePropertyName = "YAxisMaximumValue";
        private double _YAxisMaximumValue = double.NaN;

        private const string YAxisMinorIntervalPropertyName = "YAxisMinorInterval";
        /// <summary>
        /// Sent to YAxis.MinorInterval only from its OnPropertyUpdated case.
        /// </summary>
        private double _YAxisMinorInterval = 0;

        private const string NegativeBrushesPropertyName = "NegativeBrushes";
        /// <summary>
        /// Neither collection is assigned in this class's fields or constructor. InitializeSeries
        /// and the NegativeBrushes/NegativeOutlines case call GetModulus on both of them, but only
        /// for series that report IsNegativeColorSupported.
        /// </summary>
        private BrushCollection _NegativeBrushes;

        private const string NegativeOutlinesPropertyName = "NegativeOutlines";
        private BrushCollection _NegativeOutlines;

        private const string YAxisAbbreviateLargeNumbersPropertyName = "YAxisAbbreviateLargeNumbers";
        /// <summary>
        /// Defaults to true. InitializeYAxis and the YAxisAbbreviateLargeNumbers case cast the axis
        /// to NumericYAxis before setting AbbreviateLargeNumbers.
        /// </summary>
        private bool _YAxisAbbreviateLargeNumbers = true;


        private const string XAxisZoomMaximumCategoryRangePropertyName = "XAxisZoomMaximumCategoryRange";
        /// <summary>
        /// The maximum category range defaults to 3; the other zoom values start at NaN.
        /// InitializeXAxis copies all five onto the CategoryXAxis, and OnPropertyUpdated copies
        /// each one again when it changes.
        /// </summary>
        private double _XAxisZoomMaximumCategoryRange = 3;
        private const string XAxisZoomMaximumItemSpanPropertyName = "XAxisZoomMaximumItemSpan";
        private double _XAxisZoomMaximumItemSpan = double.NaN;
        private const string XAxisZoomToCategoryRangePropertyName = "XAxisZoomToCategoryRange";
        private double _XAxisZoomToCategoryRange = double.NaN;
        private const string XAxisZoomToCategoryStartPropertyName = "XAxisZoomToCategoryStart";
        private double _XAxisZoomToCategoryStart = double.NaN;
        private const string XAxisZoomToItemSpanPropertyName = "XAxisZoomToItemSpan";
        private double _XAxisZoomToItemSpan = double.NaN;


        protected const string IsCategoryHighlightingEnabledPropertyName = "IsCategoryHighlightingEnabled";
        /// <summary>
        /// Both highlight flags start off. GetAnnotationLayers reads the backing fields directly
        /// when it decides which extra layers to add.
        /// </summary>
        private bool _IsCategoryHighlightingEnabled = false;
        protected const string IsItemHighlightingEnabledPropertyName = "IsItemHighlightingEnabled";
        private bool _IsItemHighlightingEnabled = false;

        /// <summary>
        /// Caches the generated sample data. ResolveMockData fills it on the first call and returns
        /// the same instance from then on.
        /// </summary>
        private System.Collections.IEnumerable _mockData;

        /// <summary>
        /// Wraps this implementation in a XamCategoryChart and calls the wrapper's
        /// OnImplementation_PropertyChanged once before returning it, so the wrapper's change
        /// handler runs before any caller gets the wrapper.
        /// </summary>
        internal override XamDomainChart CreateExternalObject()
        {
            var wrapper = new XamCategoryChart(this);
            wrapper.OnImplementation_PropertyChanged(string.Empty);
            return wrapper;
        }
        /// <summary>
        /// Runs base setup first, then copies the animation flag and the five margin and label
        /// settings onto the new XamDataChart. Later changes to the margin settings arrive through
        /// OnDataChart in OnPropertyUpdated, so both places must list the same settings.
        /// </summary>
        protected override void InitializeChart(XamDataChart dataChart)
        {
            base.InitializeChart(dataChart);
            dataChart.AnimateSeriesWhenAxisRangeChanges = this.AnimateSeriesWhenAxisRangeChanges;
            dataChart.ShouldAutoExpandMarginForInitialLabels = this.ShouldAutoExpandMarginForInitialLabels;
            dataChart.ShouldConsiderAutoRotationForInitialLabels = ShouldConsiderAutoRotationForInitialLabels;
            dataChart.AutoExpandMarginExtraPadding = this.AutoExpandMarginExtraPadding;
            dataChart.AutoExpandMarginMaximumValue =this.AutoExpandMarginMaximumValue;
            dataChart.AutoMarginAndAngleUpdateMode = this.AutoMarginAndAngleUpdateMode;
        }
        /// <summary>
        /// After base setup, only HorizontalAnchoredCategorySeries receive the chart's marker,
        /// transition, spline, trend line and negative color settings; any other series type
        /// returns early with only the base initialization.
        /// </summary>
        protected override void InitializeSeries(Series series, int index)
        {
            base.InitializeSeries(series, index);
            var catSeries = series as HorizontalAnchoredCategorySeries;
            if (catSeries == null)
                return;
            catSeries.MarkerCollisionAvoidance = this.MarkerCollisionAvoidance;
            catSeries.IsTransitionInEnabled = this.IsTransitionInEnabled;
            catSeries.TransitionInMode = this.TransitionInMode;
            catSeries.TransitionInSpeedType = this.TransitionInSpeedType;
            // SetSplinePartOfRange is applied only to series whose IsSpline is true; non-spline
            // series ignore IsSplineShapePartOfRange, both here and in the matching
            // OnPropertyUpdated case.
            if (catSeries.IsSpline)
            {
                catSeries.SetSplinePartOfRange(this.IsSplineShapePartOfRange);
            }
            // The series index selects the trend line brush through GetModulus. Thickness and
            // type, in contrast, are single chart-wide values shared by every series.
            catSeries.TrendLineBrush = TrendLineBrushes.GetModulus(index);
            catSeries.TrendLineType = this.TrendLineType;
            catSeries.TrendLineThickness = this.TrendLineThickness;
            // The marker type comes from ResolveMarkerType, which can end in this class's
            // ResolveDefaultMarkerType or ResolveNoneMarkerType overrides that hide markers in
            // auto callout mode.
            catSeries.MarkerType = ResolveMarkerType(series, index);
            // Negative brush and outline are picked with the same series index, so a series gets
            // the entries that match its position in both collections.
            if (series.IsNegativeColorSupported)
            {
                series.SetNegativeColors(NegativeBrushes.GetModulus(index), NegativeOutlines.GetModulus(index));
            }
        }
        private CategoryXAxis CreateXAxis()
        {
            return new CategoryXAxis();
        }
        private NumericYAxis CreateYAxis()
        {
            return new NumericYAxis();
        }
        /// <summary>
        /// Creates the concrete axis types, names them "xAxis" and "yAxis", and subscribes to their
        /// PropertyChanged so that actual-range changes come back out as chart notifications. The
        /// subscriptions are made on the newly created axes, so calling this again subscribes to
        /// the new instances.
        /// </summary>
        protected override void CreateAxes()
        {
            this.XAxis = CreateXAxis();
            this.XAxis.Name = "xAxis";
            this.XAxis.PropertyChanged += this.HandleXAxisPropertyChanged;
            this.YAxis = CreateYAxis();
            this.YAxis.Name = "yAxis";
            this.YAxis.PropertyChanged += this.HandleYAxisPropertyChanged;
            // Makes sure both axes hold a label settings object, creating a default
            // AxisLabelSettings only when none exists.
            if (this.XAxis.LabelSettings == null)
                this.XAxis.LabelSettings = new AxisLabelSettings();
            if (this.YAxis.LabelSettings == null)
                this.YAxis.LabelSettings = new AxisLabelSettings();


        }

        /// <summary>
        /// The direct casts to NumericYAxis throw InvalidCastException if the axis passed in is of
        /// another type. CreateAxes only produces a NumericYAxis, which is the precondition this
        /// method relies on.
        /// </summary>
        protected override void InitializeYAxis(Axis yAxis)
        {
            base.InitializeYAxis(yAxis);
            ((NumericYAxis)yAxis).AbbreviateLargeNumbers = this.YAxisAbbreviateLargeNumbers;

            ((NumericYAxis)yAxis).FavorLabellingScaleEnd = this.YAxisFavorLabellingScaleEnd;
            yAxis.EnhancedIntervalPreferMoreCategoryLabels = this.YAxisEnhancedIntervalPreferMoreCategoryLabels;
        }
        /// <summary>
        /// Copies the label preference and all five zoom settings onto the axis; the cast to
        /// CategoryXAxis throws if the axis is of another type.
        /// </summary>
        protected override void InitializeXAxis(Axis xAxis)
        {
            base.InitializeXAxis(xAxis);
            xAxis.EnhancedIntervalPreferMoreCategoryLabels = this.XAxisEnhancedIntervalPreferMoreCategoryLabels;
            ((CategoryXAxis)xAxis).ZoomMaximumCategoryRange = XAxisZoomMaximumCategoryRange;
            ((CategoryXAxis)xAxis).ZoomToCategoryRange = this.XAxisZoomToCategoryRange;
            ((CategoryXAxis)xAxis).ZoomToCategoryStart = this.XAxisZoomToCategoryStart;
            ((CategoryXAxis)xAxis).ZoomMaximumItemSpan = XAxisZoomMaximumItemSpan;
            ((CategoryXAxis)xAxis).ZoomToItemSpan = XAxisZoomToItemSpan;

        }

        /// <summary>
        /// Always reports the Category domain, whatever chart type or data is present.
        /// </summary>
        public override DomainType DomainType
        {
            get
            {
                return DomainType.Category;
            }
        }
        /// <summary>
        /// Represents the CategoryChartType of the CategoryChart regardless of any specified series information.
        /// </summary>
        public CategoryChartType ChartType
        {
            get
            {
                return this._ChartType;
            }
            set
            {
                // Compares before reading oldValue, so an unchanged value raises nothing. A real
                // change reaches the ChartTypePropertyName case, which rebuilds all series through
                // DoRepopulateSeriesFromDataAdapter.
                if (value != this._ChartType)
                {
                    var oldValue = this.ChartType;
                    this._ChartType = value;
                    this.OnPropertyUpdated(ChartTypePropertyName, oldValue, this.ChartType);
                }
            }
        }

        /// <summary>
        /// Gets or sets CategorySeriesMarkerCollisionAvoidance, which resolves the marker collision in the CategoryChart.
        /// </summary>
        [WidgetDefaultString("omit")]
        public CategorySeriesMarkerCollisionAvoidance MarkerCollisionAvoidance
        {
            get
            {
                return this._MarkerCollisionAvoidance;
            }
            set
            {
                // Every setter in this class follows this pattern: read the old value, return
                // silently when it is equal, otherwise store the new value and call
                // OnPropertyUpdated with both values. Here the change is copied onto every
                // existing category series through ForEachCategorySeries.
                CategorySeriesMarkerCollisionAvoidance oldValue = this.MarkerCollisionAvoidance;
                if (value != oldValue)
                {
                    this._MarkerCollisionAvoidance = value;
                    this.OnPropertyUpdated(MarkerCollisionAvoidancePropertyName, oldValue, this.MarkerCollisionAvoidance);
                }
            }
        }
        /// <summary>
        /// Gets or sets a value whether a spline-type series is part of the range calculation in the CategoryChart.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public bool IsSplineShapePartOfRange
        {
            get
            {
                return this._IsSplineShapePartOfRange;
            }
            set
            {
                // A change is applied only to spline series that already exist in DataChart;
                // InitializeSeries covers series created later.
                bool oldValue = this.IsSplineShapePartOfRange;
                if (value != oldValue)
                {
                    this._IsSplineShapePartOfRange = value;
                    this.OnPropertyUpdated(IsSplineShapePartOfRangePropertyName, oldValue, this.IsSplineShapePartOfRange);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value whether the TransitionInEffect will occur when the data content changes in the CategoryChart.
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
                // Existing category series get the new flag through ForEachCategorySeries; nothing
                // happens if DataChart is null.
                bool oldValue = this.IsTransitionInEnabled;
                if (value != oldValue)
                {
                    this._IsTransitionInEnabled = value;
                    this.OnPropertyUpdated(IsTransitionInEnabledPropertyName, oldValue, this.IsTransitionInEnabled);
                }
            }
        }
        /// <summary>
        /// Gets or sets the CategoryTransitionInMode of the CategoryChart.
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
                // Pushed to every existing category series on change and to new series in
                // InitializeSeries.
                CategoryTransitionInMode oldValue = this.TransitionInMode;
                if (value != oldValue)
                {
                    this._TransitionInMode = value;
                    this.OnPropertyUpdated(TransitionInModePropertyName, oldValue, this.TransitionInMode);
                }
            }
        }
        /// <summary>
        /// Gets or sets the TransitionInSpeedType of the CategoryChart. 
        /// This value determines how quickly the transition-in will occur. This only takes effect when IsTransitionInEnabled is true.
        /// </summary>
        [WidgetDefaultString("auto")]
        public TransitionInSpeedType TransitionInSpeedType
        {
            get
            {
                return this._TransitionInSpeedType;
            }
            set
            {
                // Pushed to existing and new category series in the same way as TransitionInMode.
                TransitionInSpeedType oldValue = this.TransitionInSpeedType;
                if (value != oldValue)
                {
                    this._TransitionInSpeedType = value;
                    this.OnPropertyUpdated(TransitionInSpeedTypePropertyName, oldValue, this.TransitionInSpeedType);
                }
            }
        }

        /// <summary>
        /// Gets or sets the interval of the XCategoryAxis of the CategoryChart. This value represents the major/large tick marks interval. 
        /// </summary>
        public double XAxisInterval
        {
            get
            {
                return this._XAxisInterval;
            }
            set
            {
                // A change is written directly to XAxis.Interval, which assumes CreateAxes has
                // already assigned XAxis.
                double oldValue = this.XAxisInterval;
                if (value != oldValue)
                {
                    this._XAxisInterval = value;
                    this.OnPropertyUpdated(XAxisIntervalPropertyName, oldValue, this.XAxisInterval);
                }
            }
        }

        /// <summary>
        /// Gets or sets the minor interval of the XCategoryAxis of the CategoryChart. This value represents the minor/small tick marks interval. 
        /// </summary>
        public double XAxisMinorInterval
        {
            get
            {
                return this._XAxisMinorInterval;
            }
            set
            {
                // A change is written to XAxis.MinorInterval.
                double oldValue = this.XAxisMinorInterval;
                if (value != oldValue)
                {
                    this._XAxisMinorInterval = value;
                    this.OnPropertyUpdated(XAxisMinorIntervalPropertyName, oldValue, this.XAxisMinorInterval);
                }
            }
        }

        /// <summary>
        /// Gets or sets the Gap value of the XCategoryAxis of the CategoryChart. 
        /// The inner gap is between categories/bars (or groups of bars if combined with an Overlap). 
        /// The outer gap surrounds every chart display, or is the amount of gap before the first or after the last data point. 
        /// These get divided into an inner and outer gap by the XAxisMaximumGap. Using 0 means to use the default value which is 0.5
        /// </summary>
        public double XAxisGap
        {
            get
            {
                return this._XAxisGap;
            }
            set
            {
                // A change is written to XAxis.Gap.
                double oldValue = this.XAxisGap;
                if (value != oldValue)
                {
                    this._XAxisGap = value;
                    this.OnPropertyUpdated(XAxisGapPropertyName, oldValue, this.XAxisGap);
                }
            }
        }

        /// <summary>
        /// Gets or sets the minimum gap size of the XCategoryAxis of the CategoryChart. 
        /// Using 0 means to use the default value which is 0.5
        /// </summary>
        [WidgetDefaultNumber(0)]
        [TreatAsDP]
        public double XAxisMinimumGapSize
        {
            get
            {
                return this._XAxisMinimumGapSize;
            }
            set
            {
                // A change is written to XAxis.MinimumGapSize.
                double oldValue = this.XAxisMinimumGapSize;
                if (value != oldValue)
                {
                    this._XAxisMinimumGapSize = value;
                    this.OnPropertyUpdated(XAxisMinimumGapSizePropertyName, oldValue, this.XAxisMinimumGapSize);
                }
            }
        }

        /// <summary>
        /// Gets or sets the maximum gap of the XCategoryAxis which splits the gap between the outer and inner gaps. 
        /// Using 0 means to use the default value which is 0.5
        /// </summary>
        [WidgetDefaultNumber(1)]
        public double XAxisMaximumGap
        {
            get
            {
                return this._XAxisMaximumGap;
            }
            set
            {
                // A change is written to XAxis.MaximumGap.
                double oldValue = this.XAxisMaximumGap;
                if (value != oldValue)
                {
                    this._XAxisMaximumGap = value;
                    this.OnPropertyUpdated(XAxisMaximumGapPropertyName, oldValue, this.XAxisMaximumGap);
                }
            }
        }

        /// <summary>
        /// Gets or sets the overlap of the XCategoryAxis of the CategoryChart between 2 series. 
        /// This may be used to create doubling and tripling of bar series. 
        /// </summary>
        public double XAxisOverlap
        {
            get
            {
                return this._XAxisOverlap;
            }
            set
            {
                // A change is written to XAxis.Overlap.
                double oldValue = this.XAxisOverlap;
                if (value != oldValue)
                {
                    this._XAxisOverlap = value;
                    this.OnPropertyUpdated(XAxisOverlapPropertyName, oldValue, this.XAxisOverlap);
                }
            }
        }

        /// <summary>
        /// Gets or sets the interval of the YNumericAxis of the CategoryChart. This value represents the major/large tick marks interval.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double YAxisInterval
        {
            get
            {
                return this._YAxisInterval;
            }
            set
            {
                // A change is written to YAxis.Interval; see the note on the backing field about
                // NaN.
                double oldValue = this.YAxisInterval;
                if (value != oldValue)
                {
                    this._YAxisInterval = value;
                    this.OnPropertyUpdated(YAxisIntervalPropertyName, oldValue, this.YAxisInterval);
                }
            }
        }
        /// <summary>
        /// Gets or sets a value specifying how the chart should behave in controlling its <see cref="Series.PlotAreaMargin"/> and major tick marks angle.
        /// </summary>
        [WidgetDefaultString("sizeChanging")]
        public AutoMarginsAndAngleUpdateMode AutoMarginAndAngleUpdateMode
        {
            get
            {
                return this._AutoMarginAndAngleUpdateMode;
            }
            set
            {
                // The new mode reaches the XamDataChart through OnDataChart; a chart created later
                // gets it from InitializeChart.
                AutoMarginsAndAngleUpdateMode oldValue = this.AutoMarginAndAngleUpdateMode;
                if (value != oldValue)
                {
                    this._AutoMarginAndAngleUpdateMode = value;
                    this.OnPropertyUpdated(AutoMarginAndAngleUpdateModePropertyName, oldValue, this.AutoMarginAndAngleUpdateMode);
                }
            }
        }
        /// <summary>
        /// Causes the chart to recalculate its automatically expanded margin the next time it is rendered.
        /// </summary>
        public void RecalculateMarginAutoExpansion()
        {
            // Does nothing when DataChart is null; otherwise it hands the request to the
            // XamDataChart.
            if (this.DataChart != null)
                this.DataChart.RecalculateMarginAutoExpansion();
        }
        [WidgetDefaultBoolean(true)]
        /// <summary>
        /// Gets or sets whether margin auto-expansion should occur when initial labels are first rendered in the chart. Default is true.
        /// </summary>
        public bool ShouldAutoExpandMarginForInitialLabels
        {
            get
            {
                return _ShouldAutoExpandMarginForInitialLabels;
            }
            set
            {
                // Changes are forwarded to the data chart. The current value also gates the margin
                // recalculation at the end of RepopulateSeriesFromDataAdapter.
                var oldValue = _ShouldAutoExpandMarginForInitialLabels;
                if (value != oldValue)
                {
                    _ShouldAutoExpandMarginForInitialLabels = value;
                    OnPropertyUpdated(ShouldAutoExpandMarginForInitialLabelsPropertyName, oldValue, _ShouldAutoExpandMarginForInitialLabels);
                }
            }
        }

        /// <summary>
        /// Gets or sets whether in general the chart should factor labels are potentially more rotated when calculating the margin.
        /// This is much more thorough but will do more work to make calculations. Default is true.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool ShouldConsiderAutoRotationForInitialLabels
        {
            get
            {
                return _ShouldConsiderAutoRotationForInitialLabels;
            }
            set
            {
                // Forwarded to the data chart through OnDataChart on change and copied in
                // InitializeChart.
                var oldValue = _ShouldConsiderAutoRotationForInitialLabels;
                if (value != oldValue)
                {
                    _ShouldConsiderAutoRotationForInitialLabels = value;
                    OnPropertyUpdated(ShouldConsiderAutoRotationForInitialLabelsPropertyName, oldValue, _ShouldConsiderAutoRotationForInitialLabels);
                }
            }
        }

        /// <summary>
        /// Gets or sets additional padding to the left to be reserved beyond the automatic size and consistently each time indicators check to resize.
        /// This default of 2, is treated as a device point/pixel and more at other resolutions but you can specify the unit via XAML or TypeScript. 
        /// </summary>
		[WidgetDefaultNumber(2)]
        [TreatAsDP]
        public double AutoExpandMarginExtraPadding
        {
            get { return this._AutoExpandMarginExtraPadding; }
            set
            {
                // Forwarded to the data chart on change. The value is stored as given; the pixel
                // conversion happens only in the field initializer.
                var oldValue = this._AutoExpandMarginExtraPadding;
                if (value != oldValue)
                {
                    this._AutoExpandMarginExtraPadding = value;
                    OnPropertyUpdated(AutoExpandMarginExtraPaddingPropertyName, oldValue, this._AutoExpandMarginExtraPadding);
                }
            }
        }
        /// <summary>
        /// Gets or sets the limit for the automatically determined margins
        /// for non-fixed (or left/right) margins beyond the automatically determined size.
        /// 
        /// This default of 60 is treated as a device point/pixel and more at other resolutions but you can specify the unit via XAML or TypeScript. 
        /// </summary>
		[WidgetDefaultNumber(60)]
        [TreatAsDP]
        public double AutoExpandMarginMaximumValue
        {
            get { return this._AutoExpandMarginMaximumValue; }
            set
            {
                // Forwarded to the data chart on change; like the padding, a newly set value is
                // stored unconverted.
                var oldValue = this._AutoExpandMarginMaximumValue;
                if (value != oldValue)
                {
                    this._AutoExpandMarginMaximumValue = value;
                    OnPropertyUpdated(AutoExpandMarginMaximumValuePropertyName, oldValue, this._AutoExpandMarginMaximumValue);
                }
            }
        }
        
        /// <summary>
        /// Gets or sets a value indicating whether YAxis.FavorLabellingScaleEnd.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public bool YAxisFavorLabellingScaleEnd
        {
            get { return this._YAxisFavorLabellingScaleEnd; }
            set
            {
                // A change is written straight to YAxis.FavorLabellingScaleEnd.
                var oldValue = this._YAxisFavorLabellingScaleEnd;
                if (value != oldValue)
                {
                    this._YAxisFavorLabellingScaleEnd = value;
                    OnPropertyUpdated(YAxisFavorLabellingScaleEndPropertyName, oldValue, this._YAxisFavorLabellingScaleEnd);
                }
            }
        }
        [WidgetDefaultBoolean(true)]
        public bool XAxisEnhancedIntervalPreferMoreCategoryLabels
        {
            get { return this._XAxisEnhancedIntervalPreferMoreCategoryLabels; }
            set
            {
                // A change reaches the X axis through OnXAxis, which, unlike OnYAxis here, also
                // receives the property name.
                var oldValue = this._XAxisEnhancedIntervalPreferMoreCategoryLabels;
                if (value != oldValue)
                {
                    this._XAxisEnhancedIntervalPreferMoreCategoryLabels = value;
                    OnPropertyUpdated(XAxisEnhancedIntervalPreferMoreCategoryLabelsPropertyName, oldValue, this._XAxisEnhancedIntervalPreferMoreCategoryLabels);
                }
            }
        }
        [WidgetDefaultBoolean(false)]
        public bool YAxisEnhancedIntervalPreferMoreCategoryLabels
        {
            get { return this._YAxisEnhancedIntervalPreferMoreCategoryLabels; }
            set
            {
                // A change reaches the Y axis through OnYAxis.
                var oldValue = this._YAxisEnhancedIntervalPreferMoreCategoryLabels;
                if (value != oldValue)
                {
                    this._YAxisEnhancedIntervalPreferMoreCategoryLabels = value;
                    OnPropertyUpdated(YAxisEnhancedIntervalPreferMoreCategoryLabelsPropertyName, oldValue, this._YAxisEnhancedIntervalPreferMoreCategoryLabels);
                }
            }
        }
        [WidgetDefaultString("auto")]
        public AxisRangeBufferMode YAxisAutoRangeBufferMode
        {
            get
            {
                return _YAxisAutoRangeBufferMode;
            }
            set
            {
                // A change is written straight to YAxis.AutoRangeBufferMode.
                var oldValue = _YAxisAutoRangeBufferMode;
                if (value != oldValue)
                {
                    _YAxisAutoRangeBufferMode = value;
                    OnPropertyUpdated(YAxisAutoRangeBufferModePropertyName, oldValue, _YAxisAutoRangeBufferMode);
                }
            }
        }
        public bool YAxisIsLogarithmic
        {
            get
            {
                return this._YAxisIsLogarithmic;
            }
            set
            {
                // A change is written to YAxis.IsLogarithmic. ResetAxes also restores this value,
                // and RepopulateAxisBasedOn may override it on the axis for logarithmic data.
                var oldValue = this._YAxisIsLogarithmic;
                if (value != oldValue)
                {
                    this._YAxisIsLogarithmic = value;
                    this.OnPropertyUpdated(YAxisIsLogarithmicPropertyName, oldValue, this._YAxisIsLogarithmic);
                }
            }
        }
        [WidgetDefaultNumber(10)]
        public int YAxisLogarithmBase
        {
            get
            {
                return this._YAxisLogarithmBase;
            }
            set
            {
                // A change is written to YAxis.LogarithmBase. RepopulateAxisBasedOn sets base 10
                // on the axis without touching this field.
                var oldValue = this._YAxisLogarithmBase;
                if (value != oldValue)
                {
                    this._YAxisLogarithmBase = value;
                    this.OnPropertyUpdated(YAxisLogarithmBasePropertyName, oldValue, this._YAxisLogarithmBase);
                }
            }
        }
        [WidgetDefaultNumber(double.NaN)]
        public double YAxisMinimumValue
        {
            get
            {
                return this._YAxisMinimumValue;
            }
            set
            {
                // A change is written to YAxis.MinimumValue; see the NaN note on the backing
                // fields.
                double oldValue = this.YAxisMinimumValue;
                if (value != oldValue)
                {
                    this._YAxisMinimumValue = value;
                    this.OnPropertyUpdated(YAxisMinimumValuePropertyName, oldValue, this.YAxisMinimumValue);
                }
            }
        }
        [WidgetDefaultNumber(double.NaN)]
        public double YAxisMaximumValue
        {
            get
            {
                return this._YAxisMaximumValue;
            }
            set
            {
                // A change is written to YAxis.MaximumValue.
                double oldValue = this.YAxisMaximumValue;
                if (value != oldValue)
                {
                    this._YAxisMaximumValue = value;
                    this.OnPropertyUpdated(YAxisMaximumValuePropertyName, oldValue, this.YAxisMaximumValue);
                }
            }
        }
        public double YAxisMinorInterval
        {
            get
            {
                return this._YAxisMinorInterval;
            }
            set
            {
                // A change is written to YAxis.MinorInterval.
                double oldValue = this.YAxisMinorInterval;
                if (value != oldValue)
                {
                    this._YAxisMinorInterval = value;
                    this.OnPropertyUpdated(YAxisMinorIntervalPropertyName, oldValue, this.YAxisMinorInterval);
                }
            }
        }
        
        /// <summary>
        /// Represents the actual minimum of the X axis of the category chart .
        /// </summary>
        public double XAxisActualMinimum { get { return XAxis.ActualMinimum; } }

        /// <summary>
        /// Represents the actual maximum of the X axis of the category chart .
        /// </summary>
        public double XAxisActualMaximum { get { return XAxis.ActualMaximum; } }
        /// <summary>
        /// The four GetCurrent methods return the same values as the matching actual-range
        /// properties, read from the axes at call time.
        /// </summary>
        public double GetCurrentXAxisActualMinimum()
        {
            return XAxisActualMinimum;
        }
        public double GetCurrentYAxisActualMinimum()
        {
            return YAxisActualMinimum;
        }
        public double GetCurrentXAxisActualMaximum()
        {
            return XAxisActualMaximum;
        }
        public double GetCurrentYAxisActualMaximum()
        {
            return YAxisActualMaximum;
        }
        /// <summary>
        /// Reads ActualMinimumValue from the NumericYAxis. HandleYAxisPropertyChanged raises a
        /// "YAxisActualMinimum" notification when that axis value changes.
        /// </summary>
        public double YAxisActualMinimum
        {
            get
            {
                var yAxis = this.YAxis;
                return yAxis.ActualMinimumValue;
            }
        }
        /// <summary>
        /// Reads ActualMaximumValue from the NumericYAxis and is announced as "YAxisActualMaximum"
        /// by HandleYAxisPropertyChanged.
        /// </summary>
        public double YAxisActualMaximum
        {
            get
            {
                var yAxis = this.YAxis;
                return yAxis.ActualMaximumValue;
            }
        }

        /// <summary>
        /// Compares by reference through the object casts. Assigning the same instance does
        /// nothing, while a different instance triggers a reapply even if it holds equal brushes.
        /// Editing the collection's contents does not go through this setter.
        /// </summary>
        [XamWrapperCreateDefaultValue]
        [WFSuppressWidgetMember]
        public BrushCollection NegativeBrushes
        {
            get
            {
                return _NegativeBrushes;
            }
            set
            {
                var oldValue = _NegativeBrushes;
                if ((object)value != (object)oldValue)
                {
                    _NegativeBrushes = value;
                    OnPropertyUpdated(NegativeBrushesPropertyName, oldValue, _NegativeBrushes);
                }
            }
        }
        /// <summary>
        /// Shares the NegativeBrushes update case, so changing either collection reapplies both to
        /// every series that supports negative colors.
        /// </summary>
        [XamWrapperCreateDefaultValue]
        [WFSuppressWidgetMember]
        public BrushCollection NegativeOutlines
        {
            get
            {
                return _NegativeOutlines;
            }
            set
            {
                var oldValue = _NegativeOutlines;
                if ((object)value != (object)oldValue)
                {
                    _NegativeOutlines = value;
                    OnPropertyUpdated(NegativeOutlinesPropertyName, oldValue, _NegativeOutlines);
                }
            }
        }
        /// <summary>
        /// A change is applied through OnYAxis with a cast to NumericYAxis.
        /// </summary>
        [WidgetDefaultBoolean(true)] 
        public bool YAxisAbbreviateLargeNumbers
        {
            get
            {
                return _YAxisAbbreviateLargeNumbers;
            }
            set
            {
                var oldValue = _YAxisAbbreviateLargeNumbers;
                if (value != oldValue)
                {
                    _YAxisAbbreviateLargeNumbers = value;
                    OnPropertyUpdated(YAxisAbbreviateLargeNumbersPropertyName, oldValue, this._YAxisAbbreviateLargeNumbers);
                }
            }
        }

        /// <summary>
        /// Each zoom setter writes its value to the matching CategoryXAxis property on change, and
        /// InitializeXAxis copies all five onto a new axis.
        /// </summary>
        [WidgetDefaultNumber(3)]
        public double XAxisZoomMaximumCategoryRange
        {
            get
            {
                return this._XAxisZoomMaximumCategoryRange;
            }
            set
            {
                double oldValue = this.XAxisZoomMaximumCategoryRange;
                if (value != oldValue)
                {
                    this._XAxisZoomMaximumCategoryRange = value;
                    this.OnPropertyUpdated(XAxisZoomMaximumCategoryRangePropertyName, oldValue, this.XAxisZoomMaximumCategoryRange);
                }
            }
        }

        /// <summary>
        /// A change is written to XAxis.ZoomMaximumItemSpan; marked TreatAsDP like the other
        /// item-span setting.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        [TreatAsDP]
        public double XAxisZoomMaximumItemSpan
        {
            get
            {
                return this._XAxisZoomMaximumItemSpan;
            }
            set
            {
                double oldValue = this.XAxisZoomMaximumItemSpan;
                if (value != oldValue)
                {
                    this._XAxisZoomMaximumItemSpan = value;
                    this.OnPropertyUpdated(XAxisZoomMaximumItemSpanPropertyName, oldValue, this.XAxisZoomMaximumItemSpan);
                }
            }
        }

        /// <summary>
        /// A change is written to XAxis.ZoomToCategoryRange.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double XAxisZoomToCategoryRange
        {
            get
            {
                return this._XAxisZoomToCategoryRange;
            }
            set
            {
                double oldValue = this.XAxisZoomToCategoryRange;
                if (value != oldValue)
                {
                    this._XAxisZoomToCategoryRange = value;
                    this.OnPropertyUpdated(XAxisZoomToCategoryRangePropertyName, oldValue, this.XAxisZoomToCategoryRange);
                }
            }
        }

        /// <summary>
        /// A change is written to XAxis.ZoomToCategoryStart.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double XAxisZoomToCategoryStart
        {
            get
            {
                return this._XAxisZoomToCategoryStart;
            }
            set
            {
                double oldValue = this.XAxisZoomToCategoryStart;
                if (value != oldValue)
                {
                    this._XAxisZoomToCategoryStart = value;
                    this.OnPropertyUpdated(XAxisZoomToCategoryStartPropertyName, oldValue, this.XAxisZoomToCategoryStart);
                }
            }
        }

        /// <summary>
        /// A change is written to XAxis.ZoomToItemSpan.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        [TreatAsDP]
        public double XAxisZoomToItemSpan
        {
            get
            {
                return this._XAxisZoomToItemSpan;
            }
            set
            {
                double oldValue = this.XAxisZoomToItemSpan;
                if (value != oldValue)
                {
                    this._XAxisZoomToItemSpan = value;
                    this.OnPropertyUpdated(XAxisZoomToItemSpanPropertyName, oldValue, this.XAxisZoomToItemSpan);
                }
            }
        }

        /// <summary>
        /// Toggling either highlight flag rebuilds the series through
        /// DoRepopulateSeriesFromDataAdapter. When GetAnnotationLayers builds layers, it reads
        /// these flags.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public bool IsCategoryHighlightingEnabled
        {
            get
            {
                return this._IsCategoryHighlightingEnabled;
            }
            set
            {
                if (this._IsCategoryHighlightingEnabled != value)
                {
                    var oldValue = this._IsCategoryHighlightingEnabled;
                    this._IsCategoryHighlightingEnabled = value;
                    this.OnPropertyUpdated(IsCategoryHighlightingEnabledPropertyName, oldValue, this._IsCategoryHighlightingEnabled);
                }
            }
        }
        /// <summary>
        /// Same rebuild path as IsCategoryHighlightingEnabled; this flag controls the item
        /// highlight layer.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public bool IsItemHighlightingEnabled
        {
            get
            {
                return this._IsItemHighlightingEnabled;
            }
            set
            {
                if (this._IsItemHighlightingEnabled != value)
                {
                    var oldValue = this._IsItemHighlightingEnabled;
                    this._IsItemHighlightingEnabled = value;
                    this.OnPropertyUpdated(IsItemHighlightingEnabledPropertyName, oldValue, this._IsItemHighlightingEnabled);
                }
            }
        }

        /// <summary>
        /// Registers the toolbar factory first and then makes sure the axes exist, so that XAxis
        /// and YAxis are available to the property cases that write to them directly.
        /// </summary>
        public CategoryChart()
        {
            CategoryChartToolbarFactoryManager.Register();
            this.EnsureAxesInitialized();
        }

        /// <summary>
        /// Private and typed as CategoryXAxis, so the property cases can set category-specific
        /// members without a cast. Base code reaches the axis through GetXAxis.
        /// </summary>
        [DontObfuscate]
        [TSSuppressSynthesizedInitializer]
        private CategoryXAxis XAxis { get; set; }

        /// <summary>
        /// Private and typed as NumericYAxis; base code reaches it through GetYAxis.
        /// </summary>
        [DontObfuscate]
        [TSSuppressSynthesizedInitializer]
        private NumericYAxis YAxis { get; set; }

        /// <summary>
        /// Builds a new list on every read. It holds nine series types, one for each non-Auto case
        /// in GetSeriesType, so adding a chart type means updating this list and both series
        /// switches.
        /// </summary>
        protected override List<DataSeriesType> SupportedDataSeries
        {
            get
            {
                return new List<DataSeriesType>(new DataSeriesType[] { DataSeriesType.AreaSeries, DataSeriesType.ColumnSeries, DataSeriesType.LineSeries, DataSeriesType.PointSeries, DataSeriesType.SplineSeries, DataSeriesType.SplineAreaSeries, DataSeriesType.StepAreaSeries, DataSeriesType.StepSeries, DataSeriesType.Waterfall });
            }
        }
        /// <summary>
        /// Maps an explicit chart type straight to a new series instance. Only Auto looks at the
        /// data series' suggested type, and unlisted values become a ColumnSeries. For example,
        /// StepLine gives a StepLineSeries even when the data suggests AreaSeries.
        /// </summary>
        private HorizontalAnchoredCategorySeries SeriesFromChartType(CategoryChartType chartType, DataSeriesType suggestedType)
        {
            switch (chartType)
            {
                case CategoryChartType.Column:
                    return new Controls.Charts.ColumnSeries();
                case CategoryChartType.Point:
                    return new Controls.Charts.PointSeries();
                case CategoryChartType.Line:
                    return new Controls.Charts.LineSeries();
                case CategoryChartType.Area:
                    return new Controls.Charts.AreaSeries();
                case CategoryChartType.Spline:
                    return new Controls.Charts.SplineSeries();
                case CategoryChartType.SplineArea:
                    return new Controls.Charts.SplineAreaSeries();
                case CategoryChartType.StepLine:
                    return new Controls.Charts.StepLineSeries();
                case CategoryChartType.StepArea:
                    return new Controls.Charts.StepAreaSeries();
                case CategoryChartType.Waterfall:
                    return new Controls.Charts.WaterfallSeries();
                case CategoryChartType.Auto:
                    return GetSeriesFromSuggestedSeriesType(suggestedType);
                default:
                    return new Controls.Charts.ColumnSeries();
            }
        }

        /// <summary>
        /// Maps a suggested data series type to a new series. StepSeries becomes StepLineSeries,
        /// and any type outside the nine listed falls through to a ColumnSeries.
        /// </summary>
        private HorizontalAnchoredCategorySeries GetSeriesFromSuggestedSeriesType(DataSeriesType suggestedType)
        {
            switch (suggestedType)
            {
                case DataSeriesType.AreaSeries:
                    return new Infragistics.Reveal.Controls.Charts.AreaSeries();
                case DataSeriesType.ColumnSeries:
                    return new Infragistics.Reveal.Controls.Charts.ColumnSeries();
                case DataSeriesType.LineSeries:
                    return new Infragistics.Reveal.Controls.Charts.LineSeries();
                case DataSeriesType.PointSeries:
                    return new Infragistics.Reveal.Controls.Charts.PointSeries();
                case DataSeriesType.SplineSeries:
                    return new Infragistics.Reveal.Controls.Charts.SplineSeries();
                case DataSeriesType.SplineAreaSeries:
                    return new Infragistics.Reveal.Controls.Charts.SplineAreaSeries();
                case DataSeriesType.StepAreaSeries:
                    return new Infragistics.Reveal.Controls.Charts.StepAreaSeries();
                case DataSeriesType.StepSeries:
                    return new Infragistics.Reveal.Controls.Charts.StepLineSeries();
                case DataSeriesType.Waterfall:
                    return new Infragistics.Reveal.Controls.Charts.WaterfallSeries();
            }

            return new ColumnSeries();
        }

        /// <summary>
        /// Generates sample data once and hands back the cached instance on every later call.
        /// </summary>
        protected override System.Collections.IEnumerable ResolveMockData()
        {
            if (this._mockData == null)
            {
                this._mockData = CategoryChartMockDataGenerator.Generate();
            }

            return this._mockData;
        }
        /// <summary>
        /// Mirrors SeriesFromChartType but returns a type rather than an instance. Column has no
        /// case of its own and reaches ColumnSeries through the default branch, and Auto returns
        /// ds.SuggestedSeries unchanged.
        /// </summary>
        protected override DataSeriesType GetSeriesType(DataSeries ds)
        {
            switch (this.ChartType)
            {
                case CategoryChartType.Area:
                    return DataSeriesType.AreaSeries;
                case CategoryChartType.Line:
                    return DataSeriesType.LineSeries;
                case CategoryChartType.Point:
                    return DataSeriesType.PointSeries;
                case CategoryChartType.Spline:
                    return DataSeriesType.SplineSeries;
                case CategoryChartType.SplineArea:
                    return DataSeriesType.SplineAreaSeries;
                case CategoryChartType.StepArea:
                    return DataSeriesType.StepAreaSeries;
                case CategoryChartType.StepLine:
                    return DataSeriesType.StepSeries;
                case CategoryChartType.Waterfall:
                    return DataSeriesType.Waterfall;
                case CategoryChartType.Auto:
                    return ds.SuggestedSeries;
                default:
                    return DataSeriesType.ColumnSeries;
            }
        }
        /// <summary>
        /// The series class comes from ChartType, or from ds.SuggestedSeries under Auto. Its values
        /// are bound to the path of the data series' YValues hint, and the series is attached to
        /// the shared X and Y axes.
        /// </summary>
        protected override Series CreateSeries(DataSeries ds, DataSeriesType resolvedSeries)
        {
            HorizontalAnchoredCategorySeries hacs = SeriesFromChartType(this.ChartType, ds.SuggestedSeries);
            hacs.ValueMemberPath = ds.FindMatchingHint(DataSeriesIntent.YValues).Path;
            hacs.XAxis = this.XAxis;
            hacs.YAxis = this.YAxis;
            return hacs;
        }
        /// <summary>
        /// Hides markers only when all of these hold: a series is given, the base default is
        /// Automatic, the series prefers a markerless display, and auto callout mode is on.
        /// Otherwise the base result is returned, which calls the base method a second time.
        /// </summary>
        protected override MarkerType ResolveDefaultMarkerType(Series series)
        {
            if (series != null 
                && base.ResolveDefaultMarkerType(series) == MarkerType.Automatic 
                && series.IsMarkerlessDisplayPreferred 
                && IsAutoCalloutMode)
            {
                return MarkerType.Hidden;
            }
            
            return base.ResolveDefaultMarkerType(series);
        }

        /// <summary>
        /// Uses the same four-part test as ResolveDefaultMarkerType, including the base default
        /// marker type. When the test fails, it returns the base's none-marker result instead.
        /// </summary>
        protected override MarkerType ResolveNoneMarkerType(Series series)
        {
            if (series != null
                && base.ResolveDefaultMarkerType(series) == MarkerType.Automatic
                && series.IsMarkerlessDisplayPreferred
                && IsAutoCalloutMode)
            {
                return MarkerType.Hidden;
            }

            return base.ResolveNoneMarkerType(series);
        }
        /// <summary>
        /// Only switches the axis to logarithmic base 10 when the data suggests a logarithmic
        /// secondary axis. It never turns logarithmic off and never changes YAxisIsLogarithmic or
        /// YAxisLogarithmBase, so ResetAxes can put the user's values back.
        /// </summary>
        protected override void RepopulateAxisBasedOn(DataSeries ds)
        {
            if (ds.SuggestedSecondaryAxis == DataSeriesAxisType.YAxisLogarithmic)
            {
                YAxis.IsLogarithmic = true;
                YAxis.LogarithmBase = 10;
            }
        }

        /// <summary>
        /// Restores the user's logarithmic flag and base on YAxis, undoing anything
        /// RepopulateAxisBasedOn forced.
        /// </summary>
        protected override void ResetAxes()
        {
            YAxis.IsLogarithmic = this.YAxisIsLogarithmic;
            YAxis.LogarithmBase = YAxisLogarithmBase;
        }

        /// <summary>
        /// Builds a new list of the two adapter rules on every read.
        /// </summary>
        protected override List<IDataSeriesAdapterRule> SupportedDataRules
        {
            get
            {
                return new List<IDataSeriesAdapterRule>(new IDataSeriesAdapterRule[] { new Infragistics.Reveal.Controls.Charts.DataAdapters.Rules.SimpleCategorySeriesRule(), new Infragistics.Reveal.Controls.Charts.DataAdapters.Rules.SubCollectionsRule() });
            }
        }

        /// <summary>
        /// Reapplies only collision avoidance and the resolved marker type; non-category series are
        /// left alone.
        /// </summary>
        protected override void ApplyMarkers(Series series, int index)
        {
            var catSeries = series as HorizontalAnchoredCategorySeries;
            if (catSeries != null)
            {
                catSeries.MarkerCollisionAvoidance = this.MarkerCollisionAvoidance;
                catSeries.MarkerType = ResolveMarkerType(series, index);
            }
        }
        /// <summary>
        /// Wraps a series-only action in the indexed overload and ignores the index.
        /// </summary>
        private void ForEachCategorySeries(Action<HorizontalAnchoredCategorySeries> action)
        {
            this.ForEachCategorySeries((HorizontalAnchoredCategorySeries series, int index) => { action(series); });
        }
        /// <summary>
        /// Returns without calling the action when DataChart is null. The index passed is the
        /// series' position in DataChart.Series, skipped non-category series included: for [column,
        /// layer, line] the action gets indices 0 and 2.
        /// </summary>
        private void ForEachCategorySeries(Action<HorizontalAnchoredCategorySeries, int> action)
        {
            var chart = this.DataChart;
            if (chart == null)
            {
                return;
            }
            for (var i = 0; i < chart.Series.Count; i ++)
            {
                var series = chart.Series[i];
                var categorySeriesImpl = series as HorizontalAnchoredCategorySeries;
                if (categorySeriesImpl != null)
                {
                    action(categorySeriesImpl, i);
                }
            }
        }
        /// <summary>
        /// Relays the CategoryXAxis "ActualMinimum" and "ActualMaximum" changes as the chart's
        /// XAxisActualMinimum and XAxisActualMaximum notifications; other axis properties are
        /// ignored.
        /// </summary>
        private void HandleXAxisPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            switch (e.PropertyName)
            {
                case "ActualMinimum":
                    this.RaisePropertyChanged("XAxisActualMinimum");
                    break;
                case "ActualMaximum":
                    this.RaisePropertyChanged("XAxisActualMaximum");
                    break;
            }
        }
        /// <summary>
        /// The numeric axis reports "ActualMinimumValue" and "ActualMaximumValue", which are
        /// renamed here to the chart's YAxisActualMinimum and YAxisActualMaximum.
        /// </summary>
        private void HandleYAxisPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            switch (e.PropertyName)
            {
                case "ActualMinimumValue":
                    this.RaisePropertyChanged("YAxisActualMinimum");
                    break;
                case "ActualMaximumValue":
                    this.RaisePropertyChanged("YAxisActualMaximum");
                    break;
            }
        }


        /// <summary>
        /// After the base rebuild, the X axis label and items source are refreshed. A null
        /// XAxisLabel means the label is derived from the data series by GetXAxisLabel, while any
        /// non-null label, even an empty one, is used as given.
        /// </summary>
        protected override void RepopulateSeriesFromDataAdapter()
        {
            base.RepopulateSeriesFromDataAdapter();
            // The X axis takes its categories from the first series' ItemsSource. With no series,
            // or no DataChart, it gets null.
            XAxis.Label = this.XAxisLabel == null ? GetXAxisLabel(XAxis, this.DataAdapter.DataSeries) : this.XAxisLabel;

            // The underlying chart may be null but, since it currently does nothing, we just want to silently
            // exit rather than throwing an exception.
            XAxis.ItemsSource = (this.DataChart != null) && (this.DataChart.Series.Count > 0) ? this.DataChart.Series[0].ItemsSource : null;


            // When initial-label margin expansion is enabled, the chart is asked to recalculate
            // its margin after every rebuild, so new labels can widen it.
            if (this.ShouldAutoExpandMarginForInitialLabels)
            {
                OnDataChart(c =>
                {
                    c.RecalculateMarginAutoExpansion();
                });
            }
        }

        /// <summary>
        /// Exposes the private axes to base-class code.
        /// </summary>
        protected override Axis GetXAxis()
        {
            return this.XAxis;
        }
        protected override Axis GetYAxis()
        {
            return this.YAxis;
        }

        private Series CreateCategoryHighlightLayer()
        {
            return new CategoryHighlightLayer();
        }
        private Series CreateCategoryItemHighlightLayer()
        {
            return new CategoryItemHighlightLayer();
        }

        /// <summary>
        /// Appends highlight layers after the base layers, category highlight first, then item
        /// highlight. Each is named with the prefix plus its class name: with prefix "main", the
        /// names are "mainCategoryHighlightLayer" and "mainCategoryItemHighlightLayer". When the
        /// base returns null, nothing is added and null is returned.
        /// </summary>
        protected override List<Series> GetAnnotationLayers(string namePrefix, bool includeSecondaryLayers)
        {
            var layers = base.GetAnnotationLayers(namePrefix, includeSecondaryLayers);
            if (layers != null)
            {
                var plusTwo = new List<Series>();
                if (this._IsCategoryHighlightingEnabled)
                    plusTwo.Add(CreateCategoryHighlightLayer());
                if (this._IsItemHighlightingEnabled)
                    plusTwo.Add(CreateCategoryItemHighlightLayer());

                for (int n = 0; n < plusTwo.Count; n++)
                {
                    var item = plusTwo[n];
                    item.Name = namePrefix + item.GetType().Name;
                    layers.Add(item);
                }
            }
            return layers;
        }
        

        /// <summary>
        /// Automatic is resolved to Series for this chart; any other chosen mode is returned
        /// unchanged.
        /// </summary>
        protected override ComputedPlotAreaMarginMode ResolveComputedPlotAreaMarginMode()
        {
            if (ComputedPlotAreaMarginMode == ComputedPlotAreaMarginMode.Automatic)
                return ComputedPlotAreaMarginMode.Series;
            return ComputedPlotAreaMarginMode;
        }


        /// <summary>
        /// After base setup, and only when the adapter has at least one data series, each callout
        /// path left null or empty is filled from the data series. X uses the XValuesText path; Y,
        /// label and content all use the YValues path. Explicitly set paths are left as they are.
        /// </summary>
        protected override void SetCalloutMemberPaths(Series callout, Series targetSeries, DataSeries dataSeries)
        {
            base.SetCalloutMemberPaths(callout, targetSeries, dataSeries);
            
            if (DataAdapter.DataSeries.Count > 0)
            {
                if (string.IsNullOrEmpty(CalloutsXMemberPath))
                    AnnotationLayerProxy.SetXMemberPath(callout, dataSeries.GetMemberPathFor(DataSeriesIntent.XValuesText));
                if (string.IsNullOrEmpty(CalloutsYMemberPath))
                    AnnotationLayerProxy.SetYMemberPath(callout, dataSeries.GetMemberPathFor(DataSeriesIntent.YValues));
                if (string.IsNullOrEmpty(CalloutsLabelMemberPath))
                    AnnotationLayerProxy.SetLabelMemberPath(callout, dataSeries.GetMemberPathFor(DataSeriesIntent.YValues));
                if (string.IsNullOrEmpty(CalloutsContentMemberPath))
                    AnnotationLayerProxy.SetContentMemberPath(callout, dataSeries.GetMemberPathFor(DataSeriesIntent.YValues));
            }
        }

        /// <summary>
        /// Dedicated callout lanes are used only when the X axis exists and its CategoryMode is not
        /// Ordinal.
        /// </summary>
        protected override bool ShouldUseDedicatedLanesForCallouts
        {
            get
            {
                return this.XAxis != null && XAxis.CategoryMode != CategoryMode.Ordinal;
            }
        }

        /// <summary>
        /// Both and Vertical always show the vertical line; any mode other than those and Auto
        /// hides it. Under Auto it is hidden for Column or Waterfall charts, and under ChartType
        /// Auto when the first data series suggests ColumnSeries or Waterfall. Example: Auto mode,
        /// Auto chart type and first series suggesting LineSeries gives true, and with no data
        /// series it is also true.
        /// </summary>
        protected override bool IsCrosshairVerticalLineVisible()
        {
            if (this.CrosshairsDisplayMode == CrosshairsDisplayMode.Both || this.CrosshairsDisplayMode == CrosshairsDisplayMode.Vertical)
            {
                return true;
            }
            else if (this.CrosshairsDisplayMode == CrosshairsDisplayMode.Auto)
            {
                // 'ChartType' is Column or waterfall
                if (ChartType == Infragistics.Reveal.Controls.Charts.CategoryChartType.Column || ChartType == Infragistics.Reveal.Controls.Charts.CategoryChartType.Waterfall)
                {
                    return false;
                }
                else if (ChartType == Infragistics.Reveal.Controls.Charts.CategoryChartType.Auto)
                {
                    //'ChartType' is Auto and Default series type w/o IndicatorInfo is Column or Waterfall
                    if (DataAdapter != null && DataAdapter.DataSeries != null && DataAdapter.DataSeries.Count > 0)
                    {
                        var seriesType = DataAdapter.DataSeries[0].SuggestedSeries;
                        if (seriesType == DataSeriesType.ColumnSeries || seriesType == DataSeriesType.Waterfall)
                        {
                            return false;
                        }
                    }                    
                }
                return true;
            }
            return false;
        }

        #region WfRefactorMaybe

        /// <summary>
        /// Always reports the toolbar provider as loaded.
        /// </summary>
        internal override bool IsToolbarProviderLoaded
        {
            get { return true; }
        }

        /// <summary>
        /// Calls the base first and then routes by name; names with no case here get only the base
        /// handling. Series cases reach only series already in DataChart, so new series depend on
        /// InitializeSeries applying the same settings.
        /// </summary>
        protected override void OnPropertyUpdated(String propertyName, object oldValue, object newValue)
        {
            base.OnPropertyUpdated(propertyName, oldValue, newValue);

            switch (propertyName)
            {
                // A chart type change needs new series objects, not an update to the existing
                // ones, so the whole series set is repopulated from the data adapter.
                case CategoryChart.ChartTypePropertyName:
                    DoRepopulateSeriesFromDataAdapter();
                    break;
                case CategoryChart.MarkerCollisionAvoidancePropertyName:
                    ForEachCategorySeries(series =>
                    {
                        series.MarkerCollisionAvoidance = this.MarkerCollisionAvoidance;
                    });
                    break;
                case CategoryChart.IsTransitionInEnabledPropertyName:
                    ForEachCategorySeries(series =>
                    {
                        series.IsTransitionInEnabled = this.IsTransitionInEnabled;
                    });
                    break;
                case CategoryChart.IsSplineShapePartOfRangePropertyName:
                    ForEachCategorySeries(series =>
                    {
                        if (series.IsSpline)
                        {
                            series.SetSplinePartOfRange(IsSplineShapePartOfRange);
                        }
                    });
                    break;
                case CategoryChart.TransitionInModePropertyName:
                    ForEachCategorySeries(series =>
                    {
                        series.TransitionInMode = this.TransitionInMode;
                    });
                    break;
                case CategoryChart.TransitionInSpeedTypePropertyName:
                    ForEachCategorySeries(series =>
                    {
                        series.TransitionInSpeedType = this.TransitionInSpeedType;
                    });
                    break;

                // The axis cases write to XAxis and YAxis directly, without a null check, so they
                // rely on the constructor's axis initialization having already run.
                case CategoryChart.XAxisIntervalPropertyName:
                    this.XAxis.Interval = this.XAxisInterval;
                    break;
                case CategoryChart.XAxisMinorIntervalPropertyName:
                    this.XAxis.MinorInterval = this.XAxisMinorInterval;
                    break;
                case CategoryChart.XAxisGapPropertyName:
                    this.XAxis.Gap = this.XAxisGap;
                    break;
                case CategoryChart.XAxisOverlapPropertyName:
                    this.XAxis.Overlap = this.XAxisOverlap;
                    break;
                case CategoryChart.XAxisMinimumGapSizePropertyName:
                    this.XAxis.MinimumGapSize = this.XAxisMinimumGapSize;
                    break;
                case CategoryChart.XAxisMaximumGapPropertyName:
                    this.XAxis.MaximumGap = this.XAxisMaximumGap;
                    break;

                case CategoryChart.XAxisZoomMaximumCategoryRangePropertyName:
                    this.XAxis.ZoomMaximumCategoryRange = this.XAxisZoomMaximumCategoryRange;
                    break;
                case CategoryChart.XAxisZoomMaximumItemSpanPropertyName:
                    this.XAxis.ZoomMaximumItemSpan = this.XAxisZoomMaximumItemSpan;
                    break;
                case CategoryChart.XAxisZoomToCategoryRangePropertyName:
                    this.XAxis.ZoomToCategoryRange = this.XAxisZoomToCategoryRange;
                    break;
                case CategoryChart.XAxisZoomToCategoryStartPropertyName:
                    this.XAxis.ZoomToCategoryStart = this.XAxisZoomToCategoryStart;
                    break;
                case CategoryChart.XAxisZoomToItemSpanPropertyName:
                    this.XAxis.ZoomToItemSpan = this.XAxisZoomToItemSpan;
                    break;

                case CategoryChart.YAxisIntervalPropertyName:
                    this.YAxis.Interval = this.YAxisInterval;
                    break;
                case CategoryChart.YAxisFavorLabellingScaleEndPropertyName:
                    this.YAxis.FavorLabellingScaleEnd = this.YAxisFavorLabellingScaleEnd;
                    break;
                case CategoryChart.YAxisAutoRangeBufferModePropertyName:
                    this.YAxis.AutoRangeBufferMode = this.YAxisAutoRangeBufferMode;
                    break;
                case CategoryChart.YAxisIsLogarithmicPropertyName:
                    this.YAxis.IsLogarithmic = this.YAxisIsLogarithmic;
                    break;
                case CategoryChart.YAxisLogarithmBasePropertyName:
                    this.YAxis.LogarithmBase = this.YAxisLogarithmBase;
                    break;
                case CategoryChart.YAxisMinimumValuePropertyName:
                    this.YAxis.MinimumValue = this.YAxisMinimumValue;
                    break;
                case CategoryChart.YAxisMaximumValuePropertyName:
                    this.YAxis.MaximumValue = this.YAxisMaximumValue;
                    break;
                case CategoryChart.YAxisMinorIntervalPropertyName:
                    this.YAxis.MinorInterval = this.YAxisMinorInterval;
                    break;
                // Both collections are reapplied together. Only series with
                // IsNegativeColorSupported are touched, and each is indexed by its position in
                // DataChart.Series.
                case CategoryChart.NegativeBrushesPropertyName:
                case CategoryChart.NegativeOutlinesPropertyName:
                    ForEachCategorySeries((series, index) =>
                            {
                                if (series.IsNegativeColorSupported)
                                {
                                    series.SetNegativeColors(NegativeBrushes.GetModulus(index), NegativeOutlines.GetModulus(index));
                                }
                            });
                    break;
                case CategoryChart.YAxisAbbreviateLargeNumbersPropertyName:
                    this.OnYAxis((axis) =>
                    {
                        ((NumericYAxis)axis).AbbreviateLargeNumbers = this.YAxisAbbreviateLargeNumbers;
                    });
                    break;
                // Highlight layers are added when annotation layers are built, so a rebuild is
                // what makes a toggled flag take effect.
                case CategoryChart.IsCategoryHighlightingEnabledPropertyName:
                case CategoryChart.IsItemHighlightingEnabledPropertyName:
                    this.DoRepopulateSeriesFromDataAdapter();
                    break;
                // These chart-level margin settings are forwarded through OnDataChart, which
                // InitializeChart mirrors for a chart created later.
                case AutoMarginAndAngleUpdateModePropertyName:
                    OnDataChart(chart =>
                    {
                        chart.AutoMarginAndAngleUpdateMode = AutoMarginAndAngleUpdateMode;
                    });
                    break;
                case ShouldAutoExpandMarginForInitialLabelsPropertyName:
                    OnDataChart(chart =>
                    {
                        chart.ShouldAutoExpandMarginForInitialLabels = ShouldAutoExpandMarginForInitialLabels;
                    });
                    break;
                case ShouldConsiderAutoRotationForInitialLabelsPropertyName:
                    OnDataChart(chart =>
                    {
                        chart.ShouldConsiderAutoRotationForInitialLabels = ShouldConsiderAutoRotationForInitialLabels;
                    });
                    break;
                case AutoExpandMarginExtraPaddingPropertyName:
                    OnDataChart(chart =>
                    {
                        chart.AutoExpandMarginExtraPadding = AutoExpandMarginExtraPadding;
                    });
                    break;
                case AutoExpandMarginMaximumValuePropertyName:
                    OnDataChart(chart =>
                    {
                        chart.AutoExpandMarginMaximumValue = AutoExpandMarginMaximumValue;
                    });
                    break;

                // This is the only axis update here that passes propertyName to its OnXAxis or
                // OnYAxis helper.
                case CategoryChart.XAxisEnhancedIntervalPreferMoreCategoryLabelsPropertyName:
                    this.OnXAxis((axis) =>
                    {
                        axis.EnhancedIntervalPreferMoreCategoryLabels = this.XAxisEnhancedIntervalPreferMoreCategoryLabels;
                    }, propertyName);
                    break;
                case CategoryChart.YAxisEnhancedIntervalPreferMoreCategoryLabelsPropertyName:
                    this.OnYAxis((axis) =>
                    {
                        axis.EnhancedIntervalPreferMoreCategoryLabels = this.YAxisEnhancedIntervalPreferMoreCategoryLabels;
                    });
                    break;
            }
        }

        #endregion //WfRefactorMaybe
    }
}
