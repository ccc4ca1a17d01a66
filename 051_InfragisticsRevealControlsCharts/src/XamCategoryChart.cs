/*
 * Wraps an inner CategoryChart object as a WPF control and mirrors forty-one of its settings as
 * dependency properties, four of them read-only. Values move from the control to the inner object
 * through the change callback of each writable property. Each callback passes the new value, a
 * setter lambda and the property name to XamDomainChart.SetInnerProperty. Values move back through
 * OnImplementation_PropertyChanged, which copies one named setting, or all of them when the name
 * is null or empty, into the dependency properties and then raises OnPropertyChanged. The
 * GetCurrent methods and RecalculateMarginAutoExpansion call straight through to the same inner
 * object.
 */
using System; 
using System.Windows;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// A chart type used for building charts where two-dimensional data, whose X axis is a string, is displayed.
    /// </summary>
    public class XamCategoryChart : XamXYChart
    {
        /// <summary>
        /// Identifies the <see cref="AutoExpandMarginExtraPadding"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty AutoExpandMarginExtraPaddingProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("AutoExpandMarginExtraPadding", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 2.0d, new PropertyChangedCallback((d, e) =>
        {
            // WPF runs this callback when the effective value changes, whatever the source: a
            // local SetValue, a binding, a style or SetCurrentValue. The lambda unboxes e.NewValue
            // as a Double, which matches the registered type, and assigns it to the matching
            // property on Implementation. SetInnerProperty receives that lambda together with the
            // name string. WPF does not call the callback for a registered default, so nothing
            // here pushes the 2.0 default into Implementation when the control is built.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.AutoExpandMarginExtraPadding = (System.Double)v, "AutoExpandMarginExtraPadding");
        }));
        
        /// <summary>
        /// Identifies the <see cref="AutoExpandMarginMaximumValue"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty AutoExpandMarginMaximumValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("AutoExpandMarginMaximumValue", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 60.0d, new PropertyChangedCallback((d, e) =>
        {
            // This follows the same path as the padding property, with a registered default of
            // 60.0. The d suffix on the default literal makes the boxed value a Double. The
            // (System.Double) unbox in the lambda needs exactly that type, because unboxing a
            // boxed Int32 as Double throws InvalidCastException.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.AutoExpandMarginMaximumValue = (System.Double)v, "AutoExpandMarginMaximumValue");
        }));
        
        /// <summary>
        /// Identifies the <see cref="AutoMarginAndAngleUpdateMode"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty AutoMarginAndAngleUpdateModeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("AutoMarginAndAngleUpdateMode", typeof(Infragistics.Reveal.Controls.Charts.AutoMarginsAndAngleUpdateMode), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), AutoMarginsAndAngleUpdateMode.SizeChanging, new PropertyChangedCallback((d, e) =>
        {
            // The lambda unboxes e.NewValue as the AutoMarginsAndAngleUpdateMode enum, and the
            // registered default is SizeChanging. The type name has "Margins" in it while the
            // property name has "Margin". The string passed here and the case compared in
            // OnImplementation_PropertyChanged are both spelled AutoMarginAndAngleUpdateMode, so
            // the two directions of syncing match on the same text.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.AutoMarginAndAngleUpdateMode = (Infragistics.Reveal.Controls.Charts.AutoMarginsAndAngleUpdateMode)v, "AutoMarginAndAngleUpdateMode");
        }));
        
        /// <summary>
        /// Identifies the <see cref="ChartType"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ChartTypeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ChartType", typeof(Infragistics.Reveal.Controls.Charts.CategoryChartType), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), Infragistics.Reveal.Controls.Charts.CategoryChartType.Auto, new PropertyChangedCallback((d, e) =>
        {
            // ChartType is an enum with Auto as its registered default. Any CategoryChartType
            // value, including one cast from an undefined integer, passes through this callback
            // unchanged. No check appears in this registration or in the lambda.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.ChartType = (Infragistics.Reveal.Controls.Charts.CategoryChartType)v, "ChartType");
        }));
        
        /// <summary>
        /// Identifies the <see cref="IsCategoryHighlightingEnabled"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsCategoryHighlightingEnabledProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("IsCategoryHighlightingEnabled", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), false, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean flag defaults to false. It is forwarded on its own, separately from
            // IsItemHighlightingEnabled, so turning one of the two highlighting flags on does not
            // change the other here.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.IsCategoryHighlightingEnabled = (System.Boolean)v, "IsCategoryHighlightingEnabled");
        }));
        
        /// <summary>
        /// Identifies the <see cref="IsItemHighlightingEnabled"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsItemHighlightingEnabledProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("IsItemHighlightingEnabled", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), false, new PropertyChangedCallback((d, e) =>
        {
            // This is the second highlighting flag, also false by default. Its callback is
            // independent of the category-highlighting one above; the two are joined only by
            // sharing the same SetInnerProperty route into Implementation.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.IsItemHighlightingEnabled = (System.Boolean)v, "IsItemHighlightingEnabled");
        }));
        
        /// <summary>
        /// Identifies the <see cref="IsSplineShapePartOfRange"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsSplineShapePartOfRangeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("IsSplineShapePartOfRange", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), false, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean defaults to false. Like every other writable property here, it reaches
            // Implementation only after its effective value changes, so setting it to false on a
            // new control fires no callback.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.IsSplineShapePartOfRange = (System.Boolean)v, "IsSplineShapePartOfRange");
        }));
        
        /// <summary>
        /// Identifies the <see cref="IsTransitionInEnabled"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsTransitionInEnabledProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("IsTransitionInEnabled", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), true, new PropertyChangedCallback((d, e) =>
        {
            // This is one of the writable Boolean properties registered with true as the default.
            // Assigning true on a fresh control therefore leaves the effective value unchanged,
            // and WPF skips this callback.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.IsTransitionInEnabled = (System.Boolean)v, "IsTransitionInEnabled");
        }));
        
        /// <summary>
        /// Identifies the <see cref="MarkerCollisionAvoidance"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty MarkerCollisionAvoidanceProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("MarkerCollisionAvoidance", typeof(Infragistics.Reveal.Controls.Charts.CategorySeriesMarkerCollisionAvoidance), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), Infragistics.Reveal.Controls.Charts.CategorySeriesMarkerCollisionAvoidance.Omit, new PropertyChangedCallback((d, e) =>
        {
            // The lambda unboxes e.NewValue as CategorySeriesMarkerCollisionAvoidance, and the
            // registered default is Omit.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.MarkerCollisionAvoidance = (Infragistics.Reveal.Controls.Charts.CategorySeriesMarkerCollisionAvoidance)v, "MarkerCollisionAvoidance");
        }));
        
        /// <summary>
        /// Identifies the <see cref="NegativeBrushes"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty NegativeBrushesProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("NegativeBrushes", typeof(Infragistics.Reveal.BrushCollection), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), null, new PropertyChangedCallback((d, e) =>
        {
            // The registered default is null. Casting a null NewValue to BrushCollection yields
            // null rather than throwing, so clearing the property forwards null into
            // Implementation. Only assigning a different collection instance fires this callback.
            // Changing the items inside the same collection leaves the property value the same, so
            // it does not come through here.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.NegativeBrushes = (Infragistics.Reveal.BrushCollection)v, "NegativeBrushes");
        }));
        
        /// <summary>
        /// Identifies the <see cref="NegativeOutlines"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty NegativeOutlinesProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("NegativeOutlines", typeof(Infragistics.Reveal.BrushCollection), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), null, new PropertyChangedCallback((d, e) =>
        {
            // This works the same way as NegativeBrushes: a null default, a reference-typed cast
            // that lets null through, and a callback that fires on a new collection instance but
            // not when the items of the current instance change.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.NegativeOutlines = (Infragistics.Reveal.BrushCollection)v, "NegativeOutlines");
        }));
        
        /// <summary>
        /// Identifies the <see cref="ShouldAutoExpandMarginForInitialLabels"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ShouldAutoExpandMarginForInitialLabelsProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ShouldAutoExpandMarginForInitialLabels", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), true, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean defaults to true and goes into Implementation through the same
            // setter-lambda route as the other flags.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.ShouldAutoExpandMarginForInitialLabels = (System.Boolean)v, "ShouldAutoExpandMarginForInitialLabels");
        }));
        
        /// <summary>
        /// Identifies the <see cref="ShouldConsiderAutoRotationForInitialLabels"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ShouldConsiderAutoRotationForInitialLabelsProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ShouldConsiderAutoRotationForInitialLabels", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), true, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean also defaults to true. Its callback pushes both true and false, cast
            // from the boxed NewValue, into the property of the same name on Implementation.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.ShouldConsiderAutoRotationForInitialLabels = (System.Boolean)v, "ShouldConsiderAutoRotationForInitialLabels");
        }));
        
        /// <summary>
        /// Identifies the <see cref="TransitionInMode"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty TransitionInModeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("TransitionInMode", typeof(Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode.Auto, new PropertyChangedCallback((d, e) =>
        {
            // The lambda unboxes the value as CategoryTransitionInMode, and the registered default
            // is Auto. It works with IsTransitionInEnabled and TransitionInSpeedType only in that
            // all three are forwarded to Implementation; this class does not link them.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.TransitionInMode = (Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode)v, "TransitionInMode");
        }));
        
        /// <summary>
        /// Identifies the <see cref="TransitionInSpeedType"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty TransitionInSpeedTypeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("TransitionInSpeedType", typeof(Infragistics.Reveal.Controls.Charts.TransitionInSpeedType), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), Infragistics.Reveal.Controls.Charts.TransitionInSpeedType.Auto, new PropertyChangedCallback((d, e) =>
        {
            // The property and its enum type share the name TransitionInSpeedType, so the type is
            // written with its full namespace. The registered default is the Auto member.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.TransitionInSpeedType = (Infragistics.Reveal.Controls.Charts.TransitionInSpeedType)v, "TransitionInSpeedType");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisActualMaximum"/> dependency property
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey XAxisActualMaximumPropertyKey = Infragistics.Reveal.DependencyPropertyUtilities.RegisterReadOnly("XAxisActualMaximum", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0d, null);
        
        /// <summary>
        /// Identifies the <see cref="XAxisActualMaximum"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisActualMaximumProperty = XAxisActualMaximumPropertyKey.DependencyProperty;
        
        /// <summary>
        /// Identifies the <see cref="XAxisActualMinimum"/> dependency property
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey XAxisActualMinimumPropertyKey = Infragistics.Reveal.DependencyPropertyUtilities.RegisterReadOnly("XAxisActualMinimum", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0d, null);
        
        /// <summary>
        /// Identifies the <see cref="XAxisActualMinimum"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisActualMinimumProperty = XAxisActualMinimumPropertyKey.DependencyProperty;
        
        /// <summary>
        /// Identifies the <see cref="XAxisEnhancedIntervalPreferMoreCategoryLabels"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisEnhancedIntervalPreferMoreCategoryLabelsProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisEnhancedIntervalPreferMoreCategoryLabels", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), true, new PropertyChangedCallback((d, e) =>
        {
            // The X-axis flag defaults to true, while the Y-axis flag of the same name further
            // down defaults to false. Each side is forwarded on its own.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisEnhancedIntervalPreferMoreCategoryLabels = (System.Boolean)v, "XAxisEnhancedIntervalPreferMoreCategoryLabels");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisGap"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisGapProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisGap", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0.0d, new PropertyChangedCallback((d, e) =>
        {
            // This Double defaults to 0.0. Like the other numeric settings, the value goes into
            // Implementation exactly as given, for example a negative number or NaN.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisGap = (System.Double)v, "XAxisGap");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisInterval"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisIntervalProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisInterval", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0.0d, new PropertyChangedCallback((d, e) =>
        {
            // The X-axis interval defaults to 0.0, whereas YAxisInterval defaults to NaN. A
            // maintainer comparing the two axes should not assume the defaults match.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisInterval = (System.Double)v, "XAxisInterval");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisMaximumGap"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisMaximumGapProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisMaximumGap", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 1.0d, new PropertyChangedCallback((d, e) =>
        {
            // This Double defaults to 1.0, while XAxisGap defaults to 0.0. This class sets no
            // ordering rule between the two; each goes into Implementation separately.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisMaximumGap = (System.Double)v, "XAxisMaximumGap");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisMinimumGapSize"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisMinimumGapSizeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisMinimumGapSize", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0.0d, new PropertyChangedCallback((d, e) =>
        {
            // This Double defaults to 0.0 and is forwarded unchanged.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisMinimumGapSize = (System.Double)v, "XAxisMinimumGapSize");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisMinorInterval"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisMinorIntervalProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisMinorInterval", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0.0d, new PropertyChangedCallback((d, e) =>
        {
            // This Double defaults to 0.0, the same as XAxisInterval, and is forwarded unchanged.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisMinorInterval = (System.Double)v, "XAxisMinorInterval");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisOverlap"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisOverlapProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisOverlap", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0.0d, new PropertyChangedCallback((d, e) =>
        {
            // This Double defaults to 0.0 and is forwarded unchanged by the same cast-and-assign
            // lambda.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisOverlap = (System.Double)v, "XAxisOverlap");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisZoomMaximumCategoryRange"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisZoomMaximumCategoryRangeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisZoomMaximumCategoryRange", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 3.0d, new PropertyChangedCallback((d, e) =>
        {
            // This zoom limit defaults to 3.0. No value check appears in this registration or in
            // the callback before it goes into Implementation.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisZoomMaximumCategoryRange = (System.Double)v, "XAxisZoomMaximumCategoryRange");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisZoomMaximumItemSpan"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisZoomMaximumItemSpanProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisZoomMaximumItemSpan", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), double.NaN, new PropertyChangedCallback((d, e) =>
        {
            // The registered default is double.NaN. Like the other doubles, it goes through the
            // (System.Double) unbox in the lambda.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisZoomMaximumItemSpan = (System.Double)v, "XAxisZoomMaximumItemSpan");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisZoomToCategoryRange"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisZoomToCategoryRangeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisZoomToCategoryRange", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), double.NaN, new PropertyChangedCallback((d, e) =>
        {
            // This is one of the three zoom-to settings, and all three default to NaN. Each has
            // its own callback, so setting a range and a start means two separate calls into
            // Implementation, in the order the values are assigned.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisZoomToCategoryRange = (System.Double)v, "XAxisZoomToCategoryRange");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisZoomToCategoryStart"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisZoomToCategoryStartProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisZoomToCategoryStart", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), double.NaN, new PropertyChangedCallback((d, e) =>
        {
            // This also defaults to NaN and is forwarded as soon as it changes, separately from
            // the matching range value.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisZoomToCategoryStart = (System.Double)v, "XAxisZoomToCategoryStart");
        }));
        
        /// <summary>
        /// Identifies the <see cref="XAxisZoomToItemSpan"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty XAxisZoomToItemSpanProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("XAxisZoomToItemSpan", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), double.NaN, new PropertyChangedCallback((d, e) =>
        {
            // The default is NaN. The value reaches Implementation through the same setter lambda
            // as the other zoom settings.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.XAxisZoomToItemSpan = (System.Double)v, "XAxisZoomToItemSpan");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisAbbreviateLargeNumbers"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisAbbreviateLargeNumbersProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisAbbreviateLargeNumbers", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), true, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean defaults to true.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisAbbreviateLargeNumbers = (System.Boolean)v, "YAxisAbbreviateLargeNumbers");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisActualMaximum"/> dependency property
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey YAxisActualMaximumPropertyKey = Infragistics.Reveal.DependencyPropertyUtilities.RegisterReadOnly("YAxisActualMaximum", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0d, null);
        
        /// <summary>
        /// Identifies the <see cref="YAxisActualMaximum"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisActualMaximumProperty = YAxisActualMaximumPropertyKey.DependencyProperty;
        
        /// <summary>
        /// Identifies the <see cref="YAxisActualMinimum"/> dependency property
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey YAxisActualMinimumPropertyKey = Infragistics.Reveal.DependencyPropertyUtilities.RegisterReadOnly("YAxisActualMinimum", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0d, null);
        
        /// <summary>
        /// Identifies the <see cref="YAxisActualMinimum"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisActualMinimumProperty = YAxisActualMinimumPropertyKey.DependencyProperty;
        
        /// <summary>
        /// Identifies the <see cref="YAxisAutoRangeBufferMode"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisAutoRangeBufferModeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisAutoRangeBufferMode", typeof(Infragistics.Reveal.Controls.Charts.AxisRangeBufferMode), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), Infragistics.Reveal.Controls.Charts.AxisRangeBufferMode.Auto, new PropertyChangedCallback((d, e) =>
        {
            // The lambda unboxes the value as AxisRangeBufferMode, and the registered default is
            // Auto.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisAutoRangeBufferMode = (Infragistics.Reveal.Controls.Charts.AxisRangeBufferMode)v, "YAxisAutoRangeBufferMode");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisEnhancedIntervalPreferMoreCategoryLabels"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisEnhancedIntervalPreferMoreCategoryLabelsProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisEnhancedIntervalPreferMoreCategoryLabels", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), false, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean defaults to false, the opposite of its X-axis counterpart.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisEnhancedIntervalPreferMoreCategoryLabels = (System.Boolean)v, "YAxisEnhancedIntervalPreferMoreCategoryLabels");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisFavorLabellingScaleEnd"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisFavorLabellingScaleEndProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisFavorLabellingScaleEnd", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), true, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean defaults to true.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisFavorLabellingScaleEnd = (System.Boolean)v, "YAxisFavorLabellingScaleEnd");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisInterval"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisIntervalProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisInterval", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), double.NaN, new PropertyChangedCallback((d, e) =>
        {
            // The default is NaN, unlike XAxisInterval, which defaults to 0.0.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisInterval = (System.Double)v, "YAxisInterval");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisIsLogarithmic"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisIsLogarithmicProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisIsLogarithmic", typeof(System.Boolean), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), false, new PropertyChangedCallback((d, e) =>
        {
            // This Boolean defaults to false. It is forwarded separately from YAxisLogarithmBase,
            // and this class does not link the two.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisIsLogarithmic = (System.Boolean)v, "YAxisIsLogarithmic");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisLogarithmBase"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisLogarithmBaseProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisLogarithmBase", typeof(System.Int32), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 10, new PropertyChangedCallback((d, e) =>
        {
            // This is the only Int32 property here. The literal 10 is an int, so the boxed default
            // matches typeof(System.Int32), and the (System.Int32) unbox in the lambda succeeds.
            // Any int, including 0 or a negative value, is forwarded without a check in this
            // class.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisLogarithmBase = (System.Int32)v, "YAxisLogarithmBase");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisMaximumValue"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisMaximumValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisMaximumValue", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), double.NaN, new PropertyChangedCallback((d, e) =>
        {
            // This defaults to NaN. The maximum and minimum are forwarded separately, and nothing
            // here checks that the maximum is above the minimum.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisMaximumValue = (System.Double)v, "YAxisMaximumValue");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisMinimumValue"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisMinimumValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisMinimumValue", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), double.NaN, new PropertyChangedCallback((d, e) =>
        {
            // The lower bound also defaults to NaN and goes into Implementation on its own
            // callback. Its order relative to YAxisMaximumValue depends on the order in which the
            // caller sets them.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisMinimumValue = (System.Double)v, "YAxisMinimumValue");
        }));
        
        /// <summary>
        /// Identifies the <see cref="YAxisMinorInterval"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty YAxisMinorIntervalProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("YAxisMinorInterval", typeof(System.Double), typeof(Infragistics.Reveal.Controls.Charts.XamCategoryChart), 0.0d, new PropertyChangedCallback((d, e) =>
        {
            // This Double defaults to 0.0, whereas the major YAxisInterval defaults to NaN.
            Infragistics.Reveal.Controls.Charts.XamDomainChart.SetInnerProperty((Infragistics.Reveal.Controls.Charts.XamCategoryChart)d, e.NewValue, (c, v) => c.Implementation.YAxisMinorInterval = (System.Double)v, "YAxisMinorInterval");
        }));
        
        /// <summary>
        /// The static field initializers, which include every property registration above, run in
        /// text order before this static constructor body. By the time the style metadata is
        /// overridden, all properties are already registered.
        /// </summary>
        static XamCategoryChart()
        {
            // Overriding DefaultStyleKey with this type makes WPF look up the theme style keyed by
            // XamCategoryChart rather than the one inherited from XamXYChart.
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(XamCategoryChart), new FrameworkPropertyMetadata(typeof(XamCategoryChart)));
        }

        /// <summary>
        /// Each control made with the public constructor gets its own new CategoryChart, so two
        /// charts never share inner state through this constructor.
        /// </summary>
        public XamCategoryChart()
            : this(new CategoryChart())
        {
        }

        /// <summary>
        /// Code in the same assembly can supply a ready-made CategoryChart instead of a new one.
        /// The object goes straight to the XamXYChart base constructor.
        /// </summary>
        internal XamCategoryChart(CategoryChart impl)
            : base(impl)
        {
        }

        /// <summary>
        /// Every callback, the syncing method and the forwarding methods reach the inner chart
        /// through this property.
        /// </summary>
        internal CategoryChart Implementation
        {
            // This is a direct cast of the base class's _implementation field. It throws
            // InvalidCastException if that field holds anything other than a CategoryChart, and
            // returns null if the field is null.
            get { return (CategoryChart)_implementation; }
        }

        /// <summary>
        /// Like the other writable properties, this is a plain CLR wrapper. WPF bindings and styles
        /// go through AutoExpandMarginExtraPaddingProperty directly and do not call this getter or
        /// setter.
        /// </summary>
        public System.Double AutoExpandMarginExtraPadding
        {
            // GetValue returns the effective value after WPF precedence, boxed as object, and the
            // cast unboxes it as Double.
            get { return (System.Double)GetValue(AutoExpandMarginExtraPaddingProperty); }
            // SetValue writes a local value. This differs from the SetCurrentValue used in
            // OnImplementation_PropertyChanged, which changes the effective value without
            // replacing the value source.
            set { SetValue(AutoExpandMarginExtraPaddingProperty, value); }
        }

        public System.Double AutoExpandMarginMaximumValue
        {
            get { return (System.Double)GetValue(AutoExpandMarginMaximumValueProperty); }
            set { SetValue(AutoExpandMarginMaximumValueProperty, value); }
        }

        public Infragistics.Reveal.Controls.Charts.AutoMarginsAndAngleUpdateMode AutoMarginAndAngleUpdateMode
        {
            get { return (Infragistics.Reveal.Controls.Charts.AutoMarginsAndAngleUpdateMode)GetValue(AutoMarginAndAngleUpdateModeProperty); }
            set { SetValue(AutoMarginAndAngleUpdateModeProperty, value); }
        }

        /// <summary>
        /// Reading this returns the control's copy of the value. It can trail
        /// Implementation.ChartType until a matching change is reported through
        /// OnImplementation_PropertyChanged.
        /// </summary>
        public Infragistics.Reveal.Controls.Charts.CategoryChartType ChartType
        {
            get { return (Infragistics.Reveal.Controls.Charts.CategoryChartType)GetValue(ChartTypeProperty); }
            set { SetValue(ChartTypeProperty, value); }
        }

        public System.Boolean IsCategoryHighlightingEnabled
        {
            get { return (System.Boolean)GetValue(IsCategoryHighlightingEnabledProperty); }
            set { SetValue(IsCategoryHighlightingEnabledProperty, value); }
        }

        public System.Boolean IsItemHighlightingEnabled
        {
            get { return (System.Boolean)GetValue(IsItemHighlightingEnabledProperty); }
            set { SetValue(IsItemHighlightingEnabledProperty, value); }
        }

        public System.Boolean IsSplineShapePartOfRange
        {
            get { return (System.Boolean)GetValue(IsSplineShapePartOfRangeProperty); }
            set { SetValue(IsSplineShapePartOfRangeProperty, value); }
        }

        public System.Boolean IsTransitionInEnabled
        {
            get { return (System.Boolean)GetValue(IsTransitionInEnabledProperty); }
            set { SetValue(IsTransitionInEnabledProperty, value); }
        }

        public Infragistics.Reveal.Controls.Charts.CategorySeriesMarkerCollisionAvoidance MarkerCollisionAvoidance
        {
            get { return (Infragistics.Reveal.Controls.Charts.CategorySeriesMarkerCollisionAvoidance)GetValue(MarkerCollisionAvoidanceProperty); }
            set { SetValue(MarkerCollisionAvoidanceProperty, value); }
        }

        /// <summary>
        /// The getter returns the stored collection reference, which is null by default. Callers
        /// must check for null before using it.
        /// </summary>
        public Infragistics.Reveal.BrushCollection NegativeBrushes
        {
            get { return (Infragistics.Reveal.BrushCollection)GetValue(NegativeBrushesProperty); }
            set { SetValue(NegativeBrushesProperty, value); }
        }

        public Infragistics.Reveal.BrushCollection NegativeOutlines
        {
            get { return (Infragistics.Reveal.BrushCollection)GetValue(NegativeOutlinesProperty); }
            set { SetValue(NegativeOutlinesProperty, value); }
        }

        public System.Boolean ShouldAutoExpandMarginForInitialLabels
        {
            get { return (System.Boolean)GetValue(ShouldAutoExpandMarginForInitialLabelsProperty); }
            set { SetValue(ShouldAutoExpandMarginForInitialLabelsProperty, value); }
        }

        public System.Boolean ShouldConsiderAutoRotationForInitialLabels
        {
            get { return (System.Boolean)GetValue(ShouldConsiderAutoRotationForInitialLabelsProperty); }
            set { SetValue(ShouldConsiderAutoRotationForInitialLabelsProperty, value); }
        }

        public Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode TransitionInMode
        {
            get { return (Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode)GetValue(TransitionInModeProperty); }
            set { SetValue(TransitionInModeProperty, value); }
        }

        public Infragistics.Reveal.Controls.Charts.TransitionInSpeedType TransitionInSpeedType
        {
            get { return (Infragistics.Reveal.Controls.Charts.TransitionInSpeedType)GetValue(TransitionInSpeedTypeProperty); }
            set { SetValue(TransitionInSpeedTypeProperty, value); }
        }

        /// <summary>
        /// This is read-only to outside callers: the public setter is absent, and writing needs
        /// XAxisActualMaximumPropertyKey. Its value is whatever OnImplementation_PropertyChanged
        /// last copied in, and it stays 0 until then.
        /// </summary>
        public System.Double XAxisActualMaximum
        {
            get { return (System.Double)GetValue(XAxisActualMaximumProperty); }
            // SetValue has to use the private key here. Calling SetValue with the public
            // XAxisActualMaximumProperty on a read-only property throws InvalidOperationException.
            private set { SetValue(XAxisActualMaximumPropertyKey, value); }
        }

        /// <summary>
        /// This works the same way as XAxisActualMaximum: it starts at 0 and changes only when the
        /// key-based SetValue runs.
        /// </summary>
        public System.Double XAxisActualMinimum
        {
            get { return (System.Double)GetValue(XAxisActualMinimumProperty); }
            // This writes through XAxisActualMinimumPropertyKey, the only handle that can change
            // this read-only property.
            private set { SetValue(XAxisActualMinimumPropertyKey, value); }
        }

        public System.Boolean XAxisEnhancedIntervalPreferMoreCategoryLabels
        {
            get { return (System.Boolean)GetValue(XAxisEnhancedIntervalPreferMoreCategoryLabelsProperty); }
            set { SetValue(XAxisEnhancedIntervalPreferMoreCategoryLabelsProperty, value); }
        }

        public System.Double XAxisGap
        {
            get { return (System.Double)GetValue(XAxisGapProperty); }
            set { SetValue(XAxisGapProperty, value); }
        }

        /// <summary>
        /// The getter returns the stored setting, 0.0 by default. It is not the interval the axis
        /// ends up using.
        /// </summary>
        public System.Double XAxisInterval
        {
            get { return (System.Double)GetValue(XAxisIntervalProperty); }
            set { SetValue(XAxisIntervalProperty, value); }
        }

        public System.Double XAxisMaximumGap
        {
            get { return (System.Double)GetValue(XAxisMaximumGapProperty); }
            set { SetValue(XAxisMaximumGapProperty, value); }
        }

        public System.Double XAxisMinimumGapSize
        {
            get { return (System.Double)GetValue(XAxisMinimumGapSizeProperty); }
            set { SetValue(XAxisMinimumGapSizeProperty, value); }
        }

        public System.Double XAxisMinorInterval
        {
            get { return (System.Double)GetValue(XAxisMinorIntervalProperty); }
            set { SetValue(XAxisMinorIntervalProperty, value); }
        }

        public System.Double XAxisOverlap
        {
            get { return (System.Double)GetValue(XAxisOverlapProperty); }
            set { SetValue(XAxisOverlapProperty, value); }
        }

        public System.Double XAxisZoomMaximumCategoryRange
        {
            get { return (System.Double)GetValue(XAxisZoomMaximumCategoryRangeProperty); }
            set { SetValue(XAxisZoomMaximumCategoryRangeProperty, value); }
        }

        public System.Double XAxisZoomMaximumItemSpan
        {
            get { return (System.Double)GetValue(XAxisZoomMaximumItemSpanProperty); }
            set { SetValue(XAxisZoomMaximumItemSpanProperty, value); }
        }

        public System.Double XAxisZoomToCategoryRange
        {
            get { return (System.Double)GetValue(XAxisZoomToCategoryRangeProperty); }
            set { SetValue(XAxisZoomToCategoryRangeProperty, value); }
        }

        public System.Double XAxisZoomToCategoryStart
        {
            get { return (System.Double)GetValue(XAxisZoomToCategoryStartProperty); }
            set { SetValue(XAxisZoomToCategoryStartProperty, value); }
        }

        public System.Double XAxisZoomToItemSpan
        {
            get { return (System.Double)GetValue(XAxisZoomToItemSpanProperty); }
            set { SetValue(XAxisZoomToItemSpanProperty, value); }
        }

        public System.Boolean YAxisAbbreviateLargeNumbers
        {
            get { return (System.Boolean)GetValue(YAxisAbbreviateLargeNumbersProperty); }
            set { SetValue(YAxisAbbreviateLargeNumbersProperty, value); }
        }

        /// <summary>
        /// This is a read-only mirror of the inner Y-axis maximum. It starts at 0 and is updated
        /// only through YAxisActualMaximumPropertyKey.
        /// </summary>
        public System.Double YAxisActualMaximum
        {
            get { return (System.Double)GetValue(YAxisActualMaximumProperty); }
            // The private setter writes through the key, just as OnImplementation_PropertyChanged
            // does.
            private set { SetValue(YAxisActualMaximumPropertyKey, value); }
        }

        /// <summary>
        /// This is the read-only Y-axis minimum mirror. Its default of 0 can differ from the inner
        /// chart's value until a sync runs.
        /// </summary>
        public System.Double YAxisActualMinimum
        {
            get { return (System.Double)GetValue(YAxisActualMinimumProperty); }
            // Writing this property needs YAxisActualMinimumPropertyKey.
            private set { SetValue(YAxisActualMinimumPropertyKey, value); }
        }

        public Infragistics.Reveal.Controls.Charts.AxisRangeBufferMode YAxisAutoRangeBufferMode
        {
            get { return (Infragistics.Reveal.Controls.Charts.AxisRangeBufferMode)GetValue(YAxisAutoRangeBufferModeProperty); }
            set { SetValue(YAxisAutoRangeBufferModeProperty, value); }
        }

        public System.Boolean YAxisEnhancedIntervalPreferMoreCategoryLabels
        {
            get { return (System.Boolean)GetValue(YAxisEnhancedIntervalPreferMoreCategoryLabelsProperty); }
            set { SetValue(YAxisEnhancedIntervalPreferMoreCategoryLabelsProperty, value); }
        }

        public System.Boolean YAxisFavorLabellingScaleEnd
        {
            get { return (System.Boolean)GetValue(YAxisFavorLabellingScaleEndProperty); }
            set { SetValue(YAxisFavorLabellingScaleEndProperty, value); }
        }

        public System.Double YAxisInterval
        {
            get { return (System.Double)GetValue(YAxisIntervalProperty); }
            set { SetValue(YAxisIntervalProperty, value); }
        }

        public System.Boolean YAxisIsLogarithmic
        {
            get { return (System.Boolean)GetValue(YAxisIsLogarithmicProperty); }
            set { SetValue(YAxisIsLogarithmicProperty, value); }
        }

        /// <summary>
        /// The getter unboxes an Int32. Binding a Double source to YAxisLogarithmBaseProperty
        /// relies on WPF type conversion, not on this wrapper.
        /// </summary>
        public System.Int32 YAxisLogarithmBase
        {
            get { return (System.Int32)GetValue(YAxisLogarithmBaseProperty); }
            set { SetValue(YAxisLogarithmBaseProperty, value); }
        }

        /// <summary>
        /// This returns the setting, NaN by default. YAxisActualMaximum holds the value last copied
        /// back from the inner chart.
        /// </summary>
        public System.Double YAxisMaximumValue
        {
            get { return (System.Double)GetValue(YAxisMaximumValueProperty); }
            set { SetValue(YAxisMaximumValueProperty, value); }
        }

        public System.Double YAxisMinimumValue
        {
            get { return (System.Double)GetValue(YAxisMinimumValueProperty); }
            set { SetValue(YAxisMinimumValueProperty, value); }
        }

        public System.Double YAxisMinorInterval
        {
            get { return (System.Double)GetValue(YAxisMinorIntervalProperty); }
            set { SetValue(YAxisMinorIntervalProperty, value); }
        }

        /// <summary>
        /// This asks Implementation at call time. The XAxisActualMaximum property holds only the
        /// value last copied in by OnImplementation_PropertyChanged, so the two can differ between
        /// notifications.
        /// </summary>
        public System.Double GetCurrentXAxisActualMaximum()
        {
            return Implementation.GetCurrentXAxisActualMaximum();
        }

        /// <summary>
        /// This calls straight through to the inner chart's current minimum. It neither reads nor
        /// updates the XAxisActualMinimum dependency property.
        /// </summary>
        public System.Double GetCurrentXAxisActualMinimum()
        {
            return Implementation.GetCurrentXAxisActualMinimum();
        }

        /// <summary>
        /// This returns the inner chart's live Y maximum, not the cached YAxisActualMaximum
        /// property value.
        /// </summary>
        public System.Double GetCurrentYAxisActualMaximum()
        {
            return Implementation.GetCurrentYAxisActualMaximum();
        }

        /// <summary>
        /// This returns the inner chart's live Y minimum. Nothing here writes it back into
        /// YAxisActualMinimum.
        /// </summary>
        public System.Double GetCurrentYAxisActualMinimum()
        {
            return Implementation.GetCurrentYAxisActualMinimum();
        }

        /// <summary>
        /// This calls the inner chart directly. Any settings that result from it show up on this
        /// control only if Implementation reports them through OnImplementation_PropertyChanged.
        /// </summary>
        public void RecalculateMarginAutoExpansion()
        {
            Implementation.RecalculateMarginAutoExpansion();
        }

        /// <summary>
        /// Copies values from the inner chart into this control's properties, then lets the base
        /// class handle its own properties, then raises OnPropertyChanged for the names this class
        /// recognises. For example, "XAxisGap" copies only Implementation.XAxisGap, calls the base
        /// method, then raises OnPropertyChanged("XAxisGap"). A name this class does not know
        /// copies nothing here and reaches only the base method.
        /// </summary>
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name means "resync everything". For "", every if below matches, and
            // all forty-one properties are copied from Implementation in one pass.
            bool syncAll = string.IsNullOrEmpty(propertyName);

            // SetCurrentValue changes the effective value but keeps any binding or local value
            // source in place. If this write echoes a value that came from the callback above, WPF
            // finds the effective value unchanged and does not call the callback again, so the
            // round trip stops.
            if (syncAll || propertyName == "AutoExpandMarginExtraPadding")
                SetCurrentValue(AutoExpandMarginExtraPaddingProperty, Implementation.AutoExpandMarginExtraPadding);
            if (syncAll || propertyName == "AutoExpandMarginMaximumValue")
                SetCurrentValue(AutoExpandMarginMaximumValueProperty, Implementation.AutoExpandMarginMaximumValue);
            if (syncAll || propertyName == "AutoMarginAndAngleUpdateMode")
                SetCurrentValue(AutoMarginAndAngleUpdateModeProperty, Implementation.AutoMarginAndAngleUpdateMode);
            // The writable properties all use the same check-and-copy step. Each name string here
            // must match the one passed to SetInnerProperty in that property's callback, or that
            // property will not sync back.
            if (syncAll || propertyName == "ChartType")
                SetCurrentValue(ChartTypeProperty, Implementation.ChartType);
            if (syncAll || propertyName == "IsCategoryHighlightingEnabled")
                SetCurrentValue(IsCategoryHighlightingEnabledProperty, Implementation.IsCategoryHighlightingEnabled);
            if (syncAll || propertyName == "IsItemHighlightingEnabled")
                SetCurrentValue(IsItemHighlightingEnabledProperty, Implementation.IsItemHighlightingEnabled);
            if (syncAll || propertyName == "IsSplineShapePartOfRange")
                SetCurrentValue(IsSplineShapePartOfRangeProperty, Implementation.IsSplineShapePartOfRange);
            if (syncAll || propertyName == "IsTransitionInEnabled")
                SetCurrentValue(IsTransitionInEnabledProperty, Implementation.IsTransitionInEnabled);
            if (syncAll || propertyName == "MarkerCollisionAvoidance")
                SetCurrentValue(MarkerCollisionAvoidanceProperty, Implementation.MarkerCollisionAvoidance);
            // This copies the collection reference itself, which can be null. Because the callback
            // fires only on a new instance, copying back the same instance does not trigger it.
            if (syncAll || propertyName == "NegativeBrushes")
                SetCurrentValue(NegativeBrushesProperty, Implementation.NegativeBrushes);
            if (syncAll || propertyName == "NegativeOutlines")
                SetCurrentValue(NegativeOutlinesProperty, Implementation.NegativeOutlines);
            if (syncAll || propertyName == "ShouldAutoExpandMarginForInitialLabels")
                SetCurrentValue(ShouldAutoExpandMarginForInitialLabelsProperty, Implementation.ShouldAutoExpandMarginForInitialLabels);
            if (syncAll || propertyName == "ShouldConsiderAutoRotationForInitialLabels")
                SetCurrentValue(ShouldConsiderAutoRotationForInitialLabelsProperty, Implementation.ShouldConsiderAutoRotationForInitialLabels);
            if (syncAll || propertyName == "TransitionInMode")
                SetCurrentValue(TransitionInModeProperty, Implementation.TransitionInMode);
            if (syncAll || propertyName == "TransitionInSpeedType")
                SetCurrentValue(TransitionInSpeedTypeProperty, Implementation.TransitionInSpeedType);
            // Read-only properties cannot go through SetCurrentValue with the public property.
            // They are written with SetValue and their private key, which sets a local value.
            if (syncAll || propertyName == "XAxisActualMaximum")
                SetValue(XAxisActualMaximumPropertyKey, Implementation.XAxisActualMaximum);
            // As with the maximum, only the key-based SetValue can update this read-only mirror.
            if (syncAll || propertyName == "XAxisActualMinimum")
                SetValue(XAxisActualMinimumPropertyKey, Implementation.XAxisActualMinimum);
            if (syncAll || propertyName == "XAxisEnhancedIntervalPreferMoreCategoryLabels")
                SetCurrentValue(XAxisEnhancedIntervalPreferMoreCategoryLabelsProperty, Implementation.XAxisEnhancedIntervalPreferMoreCategoryLabels);
            if (syncAll || propertyName == "XAxisGap")
                SetCurrentValue(XAxisGapProperty, Implementation.XAxisGap);
            if (syncAll || propertyName == "XAxisInterval")
                SetCurrentValue(XAxisIntervalProperty, Implementation.XAxisInterval);
            if (syncAll || propertyName == "XAxisMaximumGap")
                SetCurrentValue(XAxisMaximumGapProperty, Implementation.XAxisMaximumGap);
            if (syncAll || propertyName == "XAxisMinimumGapSize")
                SetCurrentValue(XAxisMinimumGapSizeProperty, Implementation.XAxisMinimumGapSize);
            if (syncAll || propertyName == "XAxisMinorInterval")
                SetCurrentValue(XAxisMinorIntervalProperty, Implementation.XAxisMinorInterval);
            if (syncAll || propertyName == "XAxisOverlap")
                SetCurrentValue(XAxisOverlapProperty, Implementation.XAxisOverlap);
            if (syncAll || propertyName == "XAxisZoomMaximumCategoryRange")
                SetCurrentValue(XAxisZoomMaximumCategoryRangeProperty, Implementation.XAxisZoomMaximumCategoryRange);
            if (syncAll || propertyName == "XAxisZoomMaximumItemSpan")
                SetCurrentValue(XAxisZoomMaximumItemSpanProperty, Implementation.XAxisZoomMaximumItemSpan);
            if (syncAll || propertyName == "XAxisZoomToCategoryRange")
                SetCurrentValue(XAxisZoomToCategoryRangeProperty, Implementation.XAxisZoomToCategoryRange);
            if (syncAll || propertyName == "XAxisZoomToCategoryStart")
                SetCurrentValue(XAxisZoomToCategoryStartProperty, Implementation.XAxisZoomToCategoryStart);
            if (syncAll || propertyName == "XAxisZoomToItemSpan")
                SetCurrentValue(XAxisZoomToItemSpanProperty, Implementation.XAxisZoomToItemSpan);
            if (syncAll || propertyName == "YAxisAbbreviateLargeNumbers")
                SetCurrentValue(YAxisAbbreviateLargeNumbersProperty, Implementation.YAxisAbbreviateLargeNumbers);
            // The Y-axis actual range mirrors use the same key-based SetValue path as the X-axis
            // ones.
            if (syncAll || propertyName == "YAxisActualMaximum")
                SetValue(YAxisActualMaximumPropertyKey, Implementation.YAxisActualMaximum);
            // This is the last of the four read-only properties.
            if (syncAll || propertyName == "YAxisActualMinimum")
                SetValue(YAxisActualMinimumPropertyKey, Implementation.YAxisActualMinimum);
            if (syncAll || propertyName == "YAxisAutoRangeBufferMode")
                SetCurrentValue(YAxisAutoRangeBufferModeProperty, Implementation.YAxisAutoRangeBufferMode);
            if (syncAll || propertyName == "YAxisEnhancedIntervalPreferMoreCategoryLabels")
                SetCurrentValue(YAxisEnhancedIntervalPreferMoreCategoryLabelsProperty, Implementation.YAxisEnhancedIntervalPreferMoreCategoryLabels);
            if (syncAll || propertyName == "YAxisFavorLabellingScaleEnd")
                SetCurrentValue(YAxisFavorLabellingScaleEndProperty, Implementation.YAxisFavorLabellingScaleEnd);
            if (syncAll || propertyName == "YAxisInterval")
                SetCurrentValue(YAxisIntervalProperty, Implementation.YAxisInterval);
            if (syncAll || propertyName == "YAxisIsLogarithmic")
                SetCurrentValue(YAxisIsLogarithmicProperty, Implementation.YAxisIsLogarithmic);
            // The value copied back is an int, which matches the Int32 type of
            // YAxisLogarithmBaseProperty.
            if (syncAll || propertyName == "YAxisLogarithmBase")
                SetCurrentValue(YAxisLogarithmBaseProperty, Implementation.YAxisLogarithmBase);
            if (syncAll || propertyName == "YAxisMaximumValue")
                SetCurrentValue(YAxisMaximumValueProperty, Implementation.YAxisMaximumValue);
            if (syncAll || propertyName == "YAxisMinimumValue")
                SetCurrentValue(YAxisMinimumValueProperty, Implementation.YAxisMinimumValue);
            // This is the last setting copied. When syncAll is true, all forty-one writes are done
            // before the base method runs.
            if (syncAll || propertyName == "YAxisMinorInterval")
                SetCurrentValue(YAxisMinorIntervalProperty, Implementation.YAxisMinorInterval);

            // The base call comes after this class has updated its own properties and before it
            // raises OnPropertyChanged. Anything the base method reads from this control already
            // sees the copied values.
            base.OnImplementation_PropertyChanged(propertyName);

            // The switch has no default, so unknown names raise nothing here. A null name matches
            // no case and does not throw. In the syncAll case this class therefore raises no
            // OnPropertyChanged at all, whether propertyName is null or "".
            switch (propertyName)
            {
                // This list names the same forty-one properties as the copy steps above, including
                // the four read-only ones. A property added to one list must also be added to the
                // other.
                case "AutoExpandMarginExtraPadding":
                case "AutoExpandMarginMaximumValue":
                case "AutoMarginAndAngleUpdateMode":
                case "ChartType":
                case "IsCategoryHighlightingEnabled":
                case "IsItemHighlightingEnabled":
                case "IsSplineShapePartOfRange":
                case "IsTransitionInEnabled":
                case "MarkerCollisionAvoidance":
                case "NegativeBrushes":
                case "NegativeOutlines":
                case "ShouldAutoExpandMarginForInitialLabels":
                case "ShouldConsiderAutoRotationForInitialLabels":
                case "TransitionInMode":
                case "TransitionInSpeedType":
                case "XAxisActualMaximum":
                case "XAxisActualMinimum":
                case "XAxisEnhancedIntervalPreferMoreCategoryLabels":
                case "XAxisGap":
                case "XAxisInterval":
                case "XAxisMaximumGap":
                case "XAxisMinimumGapSize":
                case "XAxisMinorInterval":
                case "XAxisOverlap":
                case "XAxisZoomMaximumCategoryRange":
                case "XAxisZoomMaximumItemSpan":
                case "XAxisZoomToCategoryRange":
                case "XAxisZoomToCategoryStart":
                case "XAxisZoomToItemSpan":
                case "YAxisAbbreviateLargeNumbers":
                case "YAxisActualMaximum":
                case "YAxisActualMinimum":
                case "YAxisAutoRangeBufferMode":
                case "YAxisEnhancedIntervalPreferMoreCategoryLabels":
                case "YAxisFavorLabellingScaleEnd":
                case "YAxisInterval":
                case "YAxisIsLogarithmic":
                case "YAxisLogarithmBase":
                case "YAxisMaximumValue":
                case "YAxisMinimumValue":
                case "YAxisMinorInterval":
                    // The notification goes out only after the matching property and the base
                    // class are up to date. Listeners see a value that already matches
                    // Implementation.
                    OnPropertyChanged(propertyName);
                    break;
            }
        }
    }
}
