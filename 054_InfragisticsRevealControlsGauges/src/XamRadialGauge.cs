using Infragistics.Reveal.Windows.Licensing;
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Controls.Common;
using System.Windows;
using System.Windows.Media;
using System.Windows.Documents;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Infragistics.Reveal.Controls.Common.Dashboard;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Common.Theming;
using Infragistics.Reveal.Controls.DataVisualization.RTree;
using Infragistics.Reveal.Controls.DataVisualization;
using System.Windows.Controls.DataVisualization;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Reveal;
using Infragistics.Reveal.Xaml;

namespace Infragistics.Reveal.Controls.Gauges
{
    /// <summary> 
    /// A control which visualizes value information in a radial format. 
    /// </summary> 
    /// <remarks> 
    /// <p class="body">The radial gauge control displays a value using a needle on a scale formed by a sweep angle. 
    /// The length of the needle is measured as the percentage distance between the minimum and maximum values of the scale. 
    /// The range of values of the scale can be subdivided into colored ranges and scale intervals can be marked with major and minor tick marks and labels.</p>
    /// </remarks> 
    /// <tags>Gauge, Dashboarding, design, overview, scale, angled scale, radial scale</tags> 
    [WidgetAttribute("RadialGauge")]
    [MainWidgetAttribute("RadialGauge")]
    [WidgetModuleAttribute("RadialGauge")]
    [XamWrapperWidgetAttribute("XamRadialGauge")]
    [XamiOSWidgetAttribute("RadialGaugeView")]
    [XamAndroidWidgetAttribute("RadialGaugeView")]
    [WFWidgetAttribute("UltraRadialGauge", IsLicensed = true)]
    [WfWidgetDescription(true)]
    [UwpWidgetAttribute("XamRadialGauge")]
    [WidgetElementAttribute()]
    [XamWrapper()]
    [WidgetDependencyPropertyAttribute()]
    [LicenseProvider(typeof(UltraLicenseProvider))]
    [UltraLicense("XamRadialGauge", productType: UltraLicenseAttribute.WpfProductType.Controls)]
    public partial class XamRadialGauge : System.Windows.Controls.Control
    {
        #region Members
        private static FontInfo _DefaultSubtitleFont;
        private static FontInfo _DefaultTitleFont;
        private static FontInfo _DefaultHighlightLabelFont;
        #endregion // Members

        #region Dependency Properties
		/// <summary>
        /// Identifies the RangeBrushes dependency property
        /// </summary>
		internal const string RangeBrushesPropertyName = "RangeBrushes";
        public static readonly System.Windows.DependencyProperty RangeBrushesProperty;

		/// <summary>
        /// Identifies the RangeOutlines dependency property
        /// </summary>
		internal const string RangeOutlinesPropertyName = "RangeOutlines";
        public static readonly DependencyProperty RangeOutlinesProperty;

		/// <summary>
        /// Identifies the MinimumValue dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double MinimumValueDefaultValue = 0;
        /// <summary>
        /// Holds the minimum the scale actually uses, which may differ from the MinimumValue
        /// property.
        /// </summary>
        private double _actualMinimumValue;
		internal const string MinimumValuePropertyName = "MinimumValue";
        public static readonly System.Windows.DependencyProperty MinimumValueProperty;

		/// <summary>
        /// Identifies the MaximumValue dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double MaximumValueDefaultValue = 100;
		internal const string MaximumValuePropertyName = "MaximumValue";
        public static readonly System.Windows.DependencyProperty MaximumValueProperty;

		/// <summary>
        /// Identifies the Interval dependency property
        /// </summary>
		internal const string IntervalPropertyName = "Interval";
        public static readonly System.Windows.DependencyProperty IntervalProperty;

		/// <summary>
        /// Identifies the CenterX dependency property
        /// </summary>
		internal const string CenterXPropertyName = "CenterX";
        public static readonly System.Windows.DependencyProperty CenterXProperty;

		/// <summary>
        /// Identifies the CenterY dependency property
        /// </summary>
		internal const string CenterYPropertyName = "CenterY";
        public static readonly System.Windows.DependencyProperty CenterYProperty;

		/// <summary>
        /// Identifies the Value dependency property
        /// </summary>
		internal const string ValuePropertyName = "Value";
        public static readonly System.Windows.DependencyProperty ValueProperty;

		/// <summary>
        /// Identifies the HighlightValue dependency property
        /// </summary>
		internal const string HighlightValuePropertyName = "HighlightValue";
        public static readonly System.Windows.DependencyProperty HighlightValueProperty;

		/// <summary>
        /// Identifies the ActualHighlightValueOpacity dependency property
        /// </summary>
		internal const string ActualHighlightValueOpacityPropertyName = "ActualHighlightValueOpacity";
		/// <summary>
		/// Tracks the highlight needle's display state, which backs ActualHighlightValueOpacity.
		/// </summary>
		private HighlightState _highlightNeedleState;

		/// <summary>
        /// Identifies the HighlighValueOpacity dependency property
        /// </summary>
		internal const string HighlightValueOpacityPropertyName = "HighlighValueOpacity";
        public static readonly System.Windows.DependencyProperty HighlightValueOpacityProperty;

		/// <summary>
        /// Identifies the HighlightValueDisplayMode dependency property
        /// </summary>
		protected internal const string HighlightValueDisplayModePropertyName = "HighlightValueDisplayMode";
        public static readonly System.Windows.DependencyProperty HighlightValueDisplayModeProperty;

        /// <summary>
        /// Identifies the ScaleStartAngle dependency property
        /// </summary>
		internal const string ScaleStartAnglePropertyName = "ScaleStartAngle";
        public static readonly System.Windows.DependencyProperty ScaleStartAngleProperty;

		/// <summary>
        /// Identifies the ScaleEndAngle dependency property
        /// </summary>
		internal const string ScaleEndAnglePropertyName = "ScaleEndAngle";
        public static readonly System.Windows.DependencyProperty ScaleEndAngleProperty;

		/// <summary>
        /// Identifies the ScaleSweepDirection dependency property
        /// </summary>
		internal const string ScaleSweepDirectionPropertyName = "ScaleSweepDirection";
        public static readonly System.Windows.DependencyProperty ScaleSweepDirectionProperty;

		/// <summary>
        /// Identifies the TransitionDuration dependency property
        /// </summary>
		internal const string TransitionDurationPropertyName = "TransitionDuration";
		public static readonly DependencyProperty TransitionDurationProperty;

		/// <summary>
        /// Identifies the TransitionEasingFunction dependency property
        /// </summary>
		internal const string TransitionEasingFunctionPropertyName = "TransitionEasingFunction";
		public static readonly DependencyProperty TransitionEasingFunctionProperty;

		/// <summary>
        /// Identifies the NeedleBrush dependency property
        /// </summary>
		internal const string NeedleBrushPropertyName = "NeedleBrush";
        public static readonly System.Windows.DependencyProperty NeedleBrushProperty;

		/// <summary>
        /// Identifies the NeedleOutline dependency property
        /// </summary>
		internal const string NeedleOutlinePropertyName = "NeedleOutline";
        public static readonly System.Windows.DependencyProperty NeedleOutlineProperty;

		/// <summary>
        /// Identifies the NeedleStartExtent dependency property
        /// </summary>
		internal const string NeedleStartExtentPropertyName = "NeedleStartExtent";
        public static readonly System.Windows.DependencyProperty NeedleStartExtentProperty;

		/// <summary>
        /// Identifies the NeedleEndExtent dependency property
        /// </summary>
		internal const string NeedleEndExtentPropertyName = "NeedleEndExtent";
        public static readonly System.Windows.DependencyProperty NeedleEndExtentProperty;

		/// <summary>
        /// Identifies the NeedleShape dependency property
        /// </summary>
		internal const string NeedleShapePropertyName = "NeedleShape";
        public static readonly System.Windows.DependencyProperty NeedleShapeProperty;

		/// <summary>
        /// Identifies the NeedleStartWidthRatio dependency property
        /// </summary>
		internal const string NeedleStartWidthRatioPropertyName = "NeedleStartWidth";
        public static readonly System.Windows.DependencyProperty NeedleStartWidthRatioProperty;
        
		/// <summary>
        /// Identifies the NeedleEndWidthRatio dependency property
        /// </summary>
		internal const string NeedleEndWidthRatioPropertyName = "NeedleEndWidthRatio";
        public static readonly System.Windows.DependencyProperty NeedleEndWidthRatioProperty;

		/// <summary>
        /// Identifies the NeedleBaseFeatureWidthRatio dependency property
        /// </summary>
		internal const string NeedleBaseFeatureWidthRatioPropertyName = "NeedleBaseFeatureWidthRatio";
        public static readonly System.Windows.DependencyProperty NeedleBaseFeatureWidthRatioProperty;

		/// <summary>
        /// Identifies the NeedleBaseFeatureExtent dependency property
        /// </summary>
		internal const string NeedleBaseFeatureExtentPropertyName = "NeedleBaseFeatureExtent";
        public static readonly System.Windows.DependencyProperty NeedleBaseFeatureExtentProperty;

		/// <summary>
        /// Identifies the NeedlePointFeatureWidthRatio dependency property
        /// </summary>
		internal const string NeedlePointFeatureWidthRatioPropertyName = "NeedlePointFeatureWidthRatio";
        public static readonly System.Windows.DependencyProperty NeedlePointFeatureWidthRatioProperty;

		/// <summary>
        /// Identifies the NeedlePointFeatureExtent dependency property
        /// </summary>
		internal const string NeedlePointFeatureExtentPropertyName = "NeedlePointFeatureExtent";
        public static readonly System.Windows.DependencyProperty NeedlePointFeatureExtentProperty;

		/// <summary>
        /// Identifies the NeedlePivotWidthRatio dependency property
        /// </summary>
		internal const string NeedlePivotWidthRatioPropertyName = "NeedlePivotWidthRatio";
        public static readonly System.Windows.DependencyProperty NeedlePivotWidthRatioProperty;

		/// <summary>
        /// Identifies the NeedlePivotInnerWidthRatio dependency property
        /// </summary>
		internal const string NeedlePivotInnerWidthRatioPropertyName = "NeedlePivotInnerWidthRatio";
        public static readonly System.Windows.DependencyProperty NeedlePivotInnerWidthRatioProperty;

		/// <summary>
        /// Identifies the NeedlePivotShape dependency property
        /// </summary>
		internal const string NeedlePivotShapePropertyName = "NeedlePivotShape";
        public static readonly System.Windows.DependencyProperty NeedlePivotShapeProperty;

		/// <summary>
        /// Identifies the NeedlePivotBrush dependency property
        /// </summary>
		internal const string NeedlePivotBrushPropertyName = "NeedlePivotBrush";
        public static readonly System.Windows.DependencyProperty NeedlePivotBrushProperty;

		/// <summary>
        /// Identifies the NeedlePivotOutline dependency property
        /// </summary>
		internal const string NeedlePivotOutlinePropertyName = "NeedlePivotOutline";
        public static readonly System.Windows.DependencyProperty NeedlePivotOutlineProperty;

		/// <summary>
        /// Identifies the NeedleStrokeThickness dependency property
        /// </summary>
		internal static readonly double NeedleStrokeThicknessDefaultValue;
		internal const string NeedleStrokeThicknessPropertyName = "NeedleStrokeThickness";
        public static readonly System.Windows.DependencyProperty NeedleStrokeThicknessProperty;

		/// <summary>
        /// Identifies the NeedlePivotStrokeThickness dependency property
        /// </summary>
		internal static readonly double NeedlePivotStrokeThicknessDefaultValue;
		internal const string NeedlePivotStrokeThicknessPropertyName = "NeedlePivotStrokeThickness";
        public static readonly System.Windows.DependencyProperty NeedlePivotStrokeThicknessProperty;

		/// <summary>
        /// Identifies the ScaleStartExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double ScaleStartExtentDefaultValue = 0.5;
		internal const string ScaleStartExtentPropertyName = "ScaleStartExtent";
        public static readonly System.Windows.DependencyProperty ScaleStartExtentProperty;

		/// <summary>
        /// Identifies the ScaleEndExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double ScaleEndExtentDefaultValue = 0.57;
		internal const string ScaleEndExtentPropertyName = "ScaleEndExtent";
        public static readonly System.Windows.DependencyProperty ScaleEndExtentProperty;

		/// <summary>
        /// Identifies the LabelExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double LabelExtentDefaultValue = 0.65;
		internal const string LabelExtentPropertyName = "LabelExtent";
        public static readonly System.Windows.DependencyProperty LabelExtentProperty;

		/// <summary>
        /// Identifies the LabelInterval dependency property
        /// </summary>
		internal const string LabelIntervalPropertyName = "LabelInterval";
        public static readonly System.Windows.DependencyProperty LabelIntervalProperty;

		/// <summary>
        /// Identifies the TickStartExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double TickStartExtentDefaultValue = 0.5;
		internal const string TickStartExtentPropertyName = "TickStartExtent";
        public static readonly System.Windows.DependencyProperty TickStartExtentProperty;

		/// <summary>
        /// Identifies the TickEndExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double TickEndExtentDefaultValue = 0.57;
		internal const string TickEndExtentPropertyName = "TickEndExtent";
        public static readonly System.Windows.DependencyProperty TickEndExtentProperty;

		/// <summary>
        /// Identifies the TickStrokeThickness dependency property
        /// </summary>
		internal static readonly double TickStrokeThicknessDefaultValue;
		internal const string TickStrokeThicknessPropertyName = "TickStrokeThickness";
        public static readonly System.Windows.DependencyProperty TickStrokeThicknessProperty;

		/// <summary>
        /// Identifies the TickBrush dependency property
        /// </summary>
		internal const string TickBrushPropertyName = "TickBrush";
        public static readonly System.Windows.DependencyProperty TickBrushProperty;

		/// <summary>
        /// Identifies the FontBrush dependency property
        /// </summary>
		internal const string FontBrushPropertyName = "FontBrush";
        public static readonly System.Windows.DependencyProperty FontBrushProperty;

		/// <summary>
        /// Identifies the MinorTickStartExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double MinorTickStartExtentDefaultValue = 0.54;
		internal const string MinorTickStartExtentPropertyName = "MinorTickStartExtent";
        public static readonly System.Windows.DependencyProperty MinorTickStartExtentProperty;

		/// <summary>
        /// Identifies the MinorTickEndExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double MinorTickEndExtentDefaultValue = 0.57;
		internal const string MinorTickEndExtentPropertyName = "MinorTickEndExtent";
        public static readonly System.Windows.DependencyProperty MinorTickEndExtentProperty;

		/// <summary>
        /// Identifies the MinorTickStrokeThickness dependency property
        /// </summary>
		internal static readonly double MinorTickStrokeThicknessDefaultValue;
		internal const string MinorTickStrokeThicknessPropertyName = "MinorTickStrokeThickness";
        public static readonly System.Windows.DependencyProperty MinorTickStrokeThicknessProperty;

		/// <summary>
        /// Identifies the MinorTickBrush dependency property
        /// </summary>
		internal const string MinorTickBrushPropertyName = "MinorTickBrush";
        public static readonly System.Windows.DependencyProperty MinorTickBrushProperty;

		/// <summary>
        /// Identifies the MinorTickCount dependency property
        /// </summary>
		internal const string MinorTickCountPropertyName = "MinorTickCount";
        public static readonly System.Windows.DependencyProperty MinorTickCountProperty;

		/// <summary>
        /// Identifies the ScaleBrush dependency property
        /// </summary>
		internal const string ScaleBrushPropertyName = "ScaleBrush";
        public static readonly System.Windows.DependencyProperty ScaleBrushProperty;


		/// <summary>
        /// Identifies the BackingBrush dependency property
        /// </summary>
		internal const string BackingBrushPropertyName = "BackingBrush";
        public static readonly System.Windows.DependencyProperty BackingBrushProperty;


		/// <summary>
        /// Identifies the BackingOutline dependency property
        /// </summary>
		internal const string BackingOutlinePropertyName = "BackingOutline";
        public static readonly System.Windows.DependencyProperty BackingOutlineProperty;

		/// <summary>
        /// Identifies the BackingStrokeThickness dependency property
        /// </summary>
		internal static readonly double BackingStrokeThicknessDefaultValue;
		internal const string BackingStrokeThicknessPropertyName = "BackingStrokeThickness";
        public static readonly System.Windows.DependencyProperty BackingStrokeThicknessProperty;

		/// <summary>
        /// Identifies the BackingOuterExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double BackingOuterExtentDefaultValue = 0.82;
		internal const string BackingOuterExtentPropertyName = "BackingOuterExtent";
        public static readonly System.Windows.DependencyProperty BackingOuterExtentProperty;

		/// <summary>
        /// Identifies the BackingOversweep dependency property
        /// </summary>
		internal const string BackingOversweepPropertyName = "BackingOversweep";
        public static readonly System.Windows.DependencyProperty BackingOversweepProperty;


		/// <summary>
        /// Identifies the ScaleOversweep dependency property
        /// </summary>
		internal const double ScaleOversweepDefaultValue = 2.8;
		internal const string ScaleOversweepPropertyName = "ScaleOversweep";
        public static readonly System.Windows.DependencyProperty ScaleOversweepProperty;

		/// <summary>
        /// Identifies the ScaleOversweepShape dependency property
        /// </summary>
		internal const string ScaleOversweepShapePropertyName = "ScaleOversweepShape";
        public static readonly System.Windows.DependencyProperty ScaleOversweepShapeProperty;

		/// <summary>
        /// Identifies the BackingCornerRadius dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double BackingCornerRadiusDefaultValue = 4d;
		internal const string BackingCornerRadiusPropertyName = "BackingCornerRadius";
        public static readonly System.Windows.DependencyProperty BackingCornerRadiusProperty;

		/// <summary>
        /// Identifies the BackingInnerExtent dependency property
        /// </summary>
		[WFSuppressWidgetMemberAttribute]
		public const double BackingInnerExtentDefaultValue = 0.12;
		internal const string BackingInnerExtentPropertyName = "BackingInnerExtent";
        public static readonly System.Windows.DependencyProperty BackingInnerExtentProperty;

		/// <summary>
        /// Identifies the BackingShape dependency property
        /// </summary>
		internal const string BackingShapePropertyName = "BackingShape";
        public static readonly System.Windows.DependencyProperty BackingShapeProperty;

		/// <summary>
        /// Identifies the Ranges dependency property
        /// </summary>
		internal const string RangesPropertyName = "Ranges";
        public static readonly System.Windows.DependencyProperty RangesProperty;

		/// <summary>
        /// Identifies the RadiusMultiplier dependency property
        /// </summary>
		internal const string RadiusMultiplierPropertyName = "RadiusMultiplier";
        public static readonly System.Windows.DependencyProperty RadiusMultiplierProperty;


		/// <summary>
        /// Identifies the DuplicateLabelOmissionStrategy dependency property
        /// </summary>
		internal const string DuplicateLabelOmissionStrategyPropertyName = "DuplicateLabelOmissionStrategy";
        public static readonly System.Windows.DependencyProperty DuplicateLabelOmissionStrategyProperty;

		/// <summary>
        /// Identifies the IsNeedleDraggingEnabled dependency property
        /// </summary>
		internal const string IsNeedleDraggingEnabledPropertyName = "IsNeedleDraggingEnabled";
        public static readonly System.Windows.DependencyProperty IsNeedleDraggingEnabledProperty;

		/// <summary>
        /// Identifies the IsNeedleDraggingConstrained dependency property
        /// </summary>
		internal const string IsNeedleDraggingConstrainedPropertyName = "IsNeedleDraggingConstrained";
        public static readonly System.Windows.DependencyProperty IsNeedleDraggingConstrainedProperty;

		/// <summary>
        /// Identifies the IsHighlightNeedleDraggingEnabled dependency property
        /// </summary>
		internal const string IsHighlightNeedleDraggingEnabledPropertyName = "IsHighlightNeedleDraggingEnabled";
        public static readonly System.Windows.DependencyProperty IsHighlightNeedleDraggingEnabledProperty;

		/// <summary>
        /// Identifies the IsHighlightNeedleDraggingConstrained dependency property
        /// </summary>
		internal const string IsHighlightNeedleDraggingConstrainedPropertyName = "IsHighlightNeedleDraggingConstrained";
        public static readonly System.Windows.DependencyProperty IsHighlightNeedleDraggingConstrainedProperty;

		/// <summary>
        /// Identifies the LabelFormat dependency property
        /// </summary>
		internal const string LabelFormatPropertyName = "LabelFormat";
        public static readonly System.Windows.DependencyProperty LabelFormatProperty;


		/// <summary>
        /// Identifies the LabelFormatSpecifiers dependency property
        /// </summary>
		internal const string LabelFormatSpecifiersPropertyName = "LabelFormatSpecifiers";
        public static readonly System.Windows.DependencyProperty LabelFormatSpecifiersProperty;
        #endregion //Dependency Properties

        #region Other

        private Rect _viewport;
        /// <summary>
        /// Needle outline points kept for hit testing, separate from the touch set below.
        /// </summary>
        private List<Point> _needleBoundingPoints;
        /// <summary>
        /// A separate point set is used for touch input.
        /// </summary>
        private List<Point> _needleTouchBoundingPoints;
        private List<Point> _highlightNeedleBoundingPoints;
        private List<Point> _highlightNeedleTouchBoundingPoints;
		/// <summary>
        /// Identifies the TransitionProgress dependency property
        /// </summary>
		internal const string TransitionProgressPropertyName = "TransitionProgress";
		/// <summary>
		/// Animation progress of the current transition, held in a field rather than a registered
		/// property.
		/// </summary>
		private double _transitionProgress;

		/// <summary>
        /// Identifies the PixelScalingRatio dependency property
        /// </summary>
		internal const string PixelScalingRatioPropertyName = "PixelScalingRatio";
		/// <summary>
        /// Identifies the ActualPixelScalingRatio dependency property
        /// </summary>
		internal const string ActualPixelScalingRatioPropertyName = "ActualPixelScalingRatio";
		/// <summary>
        /// Identifies the OpticalScalingEnabled dependency property
        /// </summary>
		internal const string OpticalScalingEnabledPropertyName = "OpticalScalingEnabled";
        public static readonly System.Windows.DependencyProperty OpticalScalingEnabledProperty;
		/// <summary>
        /// Identifies the OpticalScalingSize dependency property
        /// </summary>
		internal const string OpticalScalingSizePropertyName = "OpticalScalingSize";
        public static readonly System.Windows.DependencyProperty OpticalScalingSizeProperty;
		/// <summary>
        /// Identifies the TitleText dependency property
        /// </summary>
		internal const string TitleTextPropertyName = "TitleText";
        public static readonly System.Windows.DependencyProperty TitleTextProperty;
		/// <summary>
        /// Identifies the SubtitleText dependency property
        /// </summary>
		internal const string SubtitleTextPropertyName = "SubtitleText";
        public static readonly System.Windows.DependencyProperty SubtitleTextProperty;
		/// <summary>
        /// Identifies the TitleAngle dependency property
        /// </summary>
		internal const string TitleAnglePropertyName = "TitleAngle";
        public static readonly System.Windows.DependencyProperty TitleAngleProperty;
		/// <summary>
        /// Identifies the SubtitleAngle dependency property
        /// </summary>
		internal const string SubtitleAnglePropertyName = "SubtitleAngle";
        public static readonly System.Windows.DependencyProperty SubtitleAngleProperty;
		/// <summary>
        /// Identifies the TitleExtent dependency property
        /// </summary>
		internal const string TitleExtentPropertyName = "TitleExtent";
        public static readonly System.Windows.DependencyProperty TitleExtentProperty;
		/// <summary>
        /// Identifies the SubtitleExtent dependency property
        /// </summary>
		internal const string SubtitleExtentPropertyName = "SubtitleExtent";
        public static readonly System.Windows.DependencyProperty SubtitleExtentProperty;
		/// <summary>
        /// Identifies the TitleBrush dependency property
        /// </summary>
		internal const string TitleBrushPropertyName = "TitleBrush";
        public static readonly System.Windows.DependencyProperty TitleBrushProperty;
		/// <summary>
        /// Identifies the SubtitleBrush dependency property
        /// </summary>
		internal const string SubtitleBrushPropertyName = "SubtitleBrush";
        public static readonly System.Windows.DependencyProperty SubtitleBrushProperty;
		/// <summary>
        /// Identifies the TitleDisplaysValue dependency property
        /// </summary>
		internal const string TitleDisplaysValuePropertyName = "TitleDisplaysValue";
        public static readonly System.Windows.DependencyProperty TitleDisplaysValueProperty;
		/// <summary>
        /// Identifies the SubtitleDisplaysValue dependency property
        /// </summary>
		internal const string SubtitleDisplaysValuePropertyName = "SubtitleDisplaysValue";
        public static readonly System.Windows.DependencyProperty SubtitleDisplaysValueProperty;
		/// <summary>
        /// Identifies the TitleSnapsToNeedlePivot dependency property
        /// </summary>
		internal const string TitleSnapsToNeedlePivotPropertyName = "TitleSnapsToNeedlePivot";
        public static readonly System.Windows.DependencyProperty TitleSnapsToNeedlePivotProperty;
		/// <summary>
        /// Identifies the SubtitleSnapsToNeedlePivot dependency property
        /// </summary>
		internal const string SubtitleSnapsToNeedlePivotPropertyName = "SubtitleSnapsToNeedlePivot";
        public static readonly System.Windows.DependencyProperty SubtitleSnapsToNeedlePivotProperty;
		/// <summary>
        /// Identifies the SubtitleFormat dependency property
        /// </summary>
		internal const string SubtitleFormatPropertyName = "SubtitleFormat";
        public static readonly System.Windows.DependencyProperty SubtitleFormatProperty;
		/// <summary>
        /// Identifies the SubtitleFormatSpecifiers dependency property
        /// </summary>
		internal const string SubtitleFormatSpecifiersPropertyName = "SubtitleFormatSpecifiers";
        public static readonly System.Windows.DependencyProperty SubtitleFormatSpecifiersProperty;
		/// <summary>
        /// Identifies the TitleFormat dependency property
        /// </summary>
		internal const string TitleFormatPropertyName = "TitleFormat";
        public static readonly System.Windows.DependencyProperty TitleFormatProperty;
		/// <summary>
        /// Identifies the TitleFormatSpecifiers dependency property
        /// </summary>
		internal const string TitleFormatSpecifiersPropertyName = "TitleFormatSpecifiers";
        public static readonly System.Windows.DependencyProperty TitleFormatSpecifiersProperty;
		/// <summary>
        /// Identifies the HighlightLabelText dependency property
        /// </summary>
		internal const string HighlightLabelTextPropertyName = "HighlightLabelText";
        public static readonly System.Windows.DependencyProperty HighlightLabelTextProperty;
		/// <summary>
        /// Identifies the HighlightLabelAngle dependency property
        /// </summary>
		internal const string HighlightLabelAnglePropertyName = "HighlightLabelAngle";
        public static readonly System.Windows.DependencyProperty HighlightLabelAngleProperty;
		/// <summary>
        /// Identifies the HighlightLabelExtent dependency property
        /// </summary>
		internal const string HighlightLabelExtentPropertyName = "HighlightLabelExtent";
        public static readonly System.Windows.DependencyProperty HighlightLabelExtentProperty;
		/// <summary>
        /// Identifies the HighlightLabelBrush dependency property
        /// </summary>
		internal const string HighlightLabelBrushPropertyName = "HighlightLabelBrush";
        public static readonly System.Windows.DependencyProperty HighlightLabelBrushProperty;
		/// <summary>
        /// Identifies the HighlightLabelDisplaysValue dependency property
        /// </summary>
		internal const string HighlightLabelDisplaysValuePropertyName = "HighlightLabelDisplaysValue";
        public static readonly System.Windows.DependencyProperty HighlightLabelDisplaysValueProperty;
		/// <summary>
        /// Identifies the HighlightLabelSnapsToNeedlePivot dependency property
        /// </summary>
		internal const string HighlightLabelSnapsToNeedlePivotPropertyName = "HighlightLabelSnapsToNeedlePivot";
        public static readonly System.Windows.DependencyProperty HighlightLabelSnapsToNeedlePivotProperty;
		/// <summary>
        /// Identifies the HighlightLabelFormat dependency property
        /// </summary>
		internal const string HighlightLabelFormatPropertyName = "HighlightLabelFormat";
        public static readonly System.Windows.DependencyProperty HighlightLabelFormatProperty;
		/// <summary>
        /// Identifies the HighlightLabelFormatSpecifiers dependency property
        /// </summary>
		internal const string HighlightLabelFormatSpecifiersPropertyName = "HighlightLabelFormatSpecifiers";
        public static readonly System.Windows.DependencyProperty HighlightLabelFormatSpecifiersProperty;
		/// <summary>
        /// Identifies the HighlightLabelFontFamily dependency property
        /// </summary>
		internal const string HighlightLabelFontFamilyPropertyName = "HighlightLabelFontFamily";
        public static readonly System.Windows.DependencyProperty HighlightLabelFontFamilyProperty;
		/// <summary>
        /// Identifies the HighlightLabelFontSize dependency property
        /// </summary>
		internal const string HighlightLabelFontSizePropertyName = "HighlightLabelFontSize";
        public static readonly System.Windows.DependencyProperty HighlightLabelFontSizeProperty;
		/// <summary>
        /// Identifies the HighlightLabelFontStretch dependency property
        /// </summary>
		internal const string HighlightLabelFontStretchPropertyName = "HighlightLabelFontStretch";
        public static readonly System.Windows.DependencyProperty HighlightLabelFontStretchProperty;
		/// <summary>
        /// Identifies the HighlightLabelFontStyle dependency property
        /// </summary>
		internal const string HighlightLabelFontStylePropertyName = "HighlightLabelFontStyle";
        public static readonly System.Windows.DependencyProperty HighlightLabelFontStyleProperty;
		/// <summary>
        /// Identifies the HighlightLabelFontWeight dependency property
        /// </summary>
		internal const string HighlightLabelFontWeightPropertyName = "HighlightLabelFontWeight";
        public static readonly System.Windows.DependencyProperty HighlightLabelFontWeightProperty;
		/// <summary>
        /// Identifies the SubtitleFontFamily dependency property
        /// </summary>
		internal const string SubtitleFontFamilyPropertyName = "SubtitleFontFamily";
        public static readonly System.Windows.DependencyProperty SubtitleFontFamilyProperty;
		/// <summary>
        /// Identifies the SubtitleFontSize dependency property
        /// </summary>
		internal const string SubtitleFontSizePropertyName = "SubtitleFontSize";
        public static readonly System.Windows.DependencyProperty SubtitleFontSizeProperty;
		/// <summary>
        /// Identifies the SubtitleFontStretch dependency property
        /// </summary>
		internal const string SubtitleFontStretchPropertyName = "SubtitleFontStretch";
        public static readonly System.Windows.DependencyProperty SubtitleFontStretchProperty;
		/// <summary>
        /// Identifies the SubtitleFontStyle dependency property
        /// </summary>
		internal const string SubtitleFontStylePropertyName = "SubtitleFontStyle";
        public static readonly System.Windows.DependencyProperty SubtitleFontStyleProperty;
		/// <summary>
        /// Identifies the SubtitleFontWeight dependency property
        /// </summary>
		internal const string SubtitleFontWeightPropertyName = "SubtitleFontWeight";
        public static readonly System.Windows.DependencyProperty SubtitleFontWeightProperty;
		/// <summary>
        /// Identifies the TitleFontFamily dependency property
        /// </summary>
		internal const string TitleFontFamilyPropertyName = "TitleFontFamily";
        public static readonly System.Windows.DependencyProperty TitleFontFamilyProperty;
		/// <summary>
        /// Identifies the TitleFontSize dependency property
        /// </summary>
		internal const string TitleFontSizePropertyName = "TitleFontSize";
        public static readonly System.Windows.DependencyProperty TitleFontSizeProperty;
		/// <summary>
        /// Identifies the TitleFontStretch dependency property
        /// </summary>
		internal const string TitleFontStretchPropertyName = "TitleFontStretch";
        public static readonly System.Windows.DependencyProperty TitleFontStretchProperty;
		/// <summary>
        /// Identifies the TitleFontStyle dependency property
        /// </summary>
		internal const string TitleFontStylePropertyName = "TitleFontStyle";
        public static readonly System.Windows.DependencyProperty TitleFontStyleProperty;
		/// <summary>
        /// Identifies the TitleFontWeight dependency property
        /// </summary>
		internal const string TitleFontWeightPropertyName = "TitleFontWeight";
        public static readonly System.Windows.DependencyProperty TitleFontWeightProperty;
        #endregion //Other

        #region Methods

        #region Internal Methods

        /// <summary>
        /// Created on the first call and then shared by every gauge instance, since the field is
        /// static.
        /// </summary>
        internal static FontInfo GetDefaultSubtitleFont()
        {
            // There is no lock, so two threads calling this at the same time could each build an
            // instance; each result holds the same default values.
            return _DefaultSubtitleFont ??
                ( _DefaultSubtitleFont = new FontInfo
                {
                    FontSize = FontDefaults.GaugesSubtitleSize,
                    FontStyle = FontDefaults.GaugesFontStyle,
                    FontFamily = FontDefaults.GaugesFontFamily,
                    FontWeight = FontDefaults.GaugesFontWeight,
                    FontStretch = FontDefaults.GaugesFontStretch,
                    FontVariant = FontDefaults.GaugesFontVariant
                } );
        }

        internal static FontInfo GetDefaultTitleFont()
        {
            return _DefaultTitleFont ??
                ( _DefaultTitleFont = new FontInfo
                {
                    FontSize = FontDefaults.GaugesTitleSize,
                    FontStyle = FontDefaults.GaugesFontStyle,
                    FontFamily = FontDefaults.GaugesFontFamily,
                    FontWeight = FontDefaults.GaugesFontWeight,
                    FontStretch = FontDefaults.GaugesFontStretch,
                    FontVariant = FontDefaults.GaugesFontVariant
                } );
        }

        /// <summary>
        /// Uses FontDefaults.GaugesTitleSize, so the highlight label starts at the same size as the
        /// title.
        /// </summary>
        internal static FontInfo GetDefaultHighlightLabelFont()
        {
            return _DefaultHighlightLabelFont ??
                ( _DefaultHighlightLabelFont = new FontInfo
                {
                    FontSize = FontDefaults.GaugesTitleSize,
                    FontStyle = FontDefaults.GaugesFontStyle,
                    FontFamily = FontDefaults.GaugesFontFamily,
                    FontWeight = FontDefaults.GaugesFontWeight,
                    FontStretch = FontDefaults.GaugesFontStretch,
                    FontVariant = FontDefaults.GaugesFontVariant
                } );
        }

        private FontInfo ResolveSubtitleFont()
        {
            // The cached default instance is the baseline, so a gauge left at its defaults shares
            // one object rather than allocating.
            var defaultFont = GetDefaultSubtitleFont();

            // Every listed font property must match for the shared default to be returned; a
            // difference in any one of them produces a new FontInfo.
            if( ( SubtitleFontSize == defaultFont.FontSize ) &&
                ( SubtitleFontStyle == defaultFont.FontStyle ) &&
                ( (object)SubtitleFontFamily == (object)defaultFont.FontFamily ) &&
                ( SubtitleFontWeight == defaultFont.FontWeight ) &&
                ( SubtitleFontStretch == defaultFont.FontStretch ) )
            {
                // This is the shared static instance, so callers must not change it, or every
                // gauge using the default would be affected.
                return defaultFont;
            }

            return new FontInfo
                {
                    FontSize = SubtitleFontSize,
                    FontStyle = SubtitleFontStyle,
                    FontFamily = SubtitleFontFamily,
                    FontWeight = SubtitleFontWeight,
                    FontStretch = SubtitleFontStretch
                };
        }

        private FontInfo ResolveTitleFont()
        {
            var defaultFont = GetDefaultSubtitleFont();

            if( ( TitleFontSize == defaultFont.FontSize ) &&
                ( TitleFontStyle == defaultFont.FontStyle ) &&
                ( (object)TitleFontFamily == (object)defaultFont.FontFamily ) &&
                ( TitleFontWeight == defaultFont.FontWeight ) &&
                ( TitleFontStretch == defaultFont.FontStretch ) )
            {
                return defaultFont;
            }

            return new FontInfo
                {
                    FontSize = TitleFontSize,
                    FontStyle = TitleFontStyle,
                    FontFamily = TitleFontFamily,
                    FontWeight = TitleFontWeight,
                    FontStretch = TitleFontStretch
                };
        }

        private FontInfo ResolveHighlightLabelFont()
        {
            // Highlight label defaults use the title font size, as set in
            // GetDefaultHighlightLabelFont.
            var defaultFont = GetDefaultHighlightLabelFont();

            // The same all-properties-match rule as the subtitle applies, with FontFamily again
            // compared by reference.
            if( ( HighlightLabelFontSize == defaultFont.FontSize ) &&
                ( HighlightLabelFontStyle == defaultFont.FontStyle ) &&
                ( (object)HighlightLabelFontFamily == (object)defaultFont.FontFamily ) &&
                ( HighlightLabelFontWeight == defaultFont.FontWeight ) &&
                ( HighlightLabelFontStretch == defaultFont.FontStretch ) )
            {
                // Returns the shared static instance, which must not be changed by callers.
                return defaultFont;
            }

            return new FontInfo
                {
                    FontSize = HighlightLabelFontSize,
                    FontStyle = HighlightLabelFontStyle,
                    FontFamily = HighlightLabelFontFamily,
                    FontWeight = HighlightLabelFontWeight,
                    FontStretch = HighlightLabelFontStretch
                };
        }

        /// <summary>
        /// Raised so handlers can change where the title is placed.
        /// </summary>
        public event AlignRadialGaugeLabelHandler AlignTitle;

        public event AlignRadialGaugeLabelHandler AlignSubtitle;

        public event AlignRadialGaugeLabelHandler AlignHighlightLabel;

        /// <summary>
        /// Raised through RaiseFormatLabel, where a handler may replace the title text before it is
        /// drawn.
        /// </summary>
        public event FormatRadialGaugeLabelHandler FormatTitle;

        public event FormatRadialGaugeLabelHandler FormatSubtitle;

        public event FormatRadialGaugeLabelHandler FormatHighlightLabel;

        /// <summary>
        /// Builds the event args for one of the title, subtitle or highlight label and raises the
        /// given handler. The args are returned even when no handler is attached, so callers always
        /// get a label to draw. The angle is taken in degrees and stored in radians.
        /// </summary>
        internal FormatRadialGaugeLabelEventArgs RaiseFormatLabel( double value, double angle, string text, bool displayValue, BindingFormatter valueFormatter, FormatRadialGaugeLabelHandler formatLabelEvent )
        {
            // The start and end angles come from Scaler, and the minimum and maximum are the
            // actual values, not the ones the user set.
            var args = new FormatRadialGaugeLabelEventArgs
            {
                StartAngle = Scaler.StartAngle,
                EndAngle = Scaler.EndAngle,
                ActualMinimumValue = ActualMinimumValue,
                ActualMaximumValue = ActualMaximumValue,
                Angle = MathUtil.Radians( angle ),
                Value = value,
            };

            var formattedValue = value;

            // When displayValue is true the numeric value replaces the supplied text, and the text
            // is ignored.
            if( displayValue )
            {
                // if there is no value formatter we should still round to two decimal points....
                if( valueFormatter == null )
                {
                    // MaximumValueDefaultValue (100) doubles as the rounding factor, so the value
                    // is rounded to two decimal places. For example, 12.3456 becomes 1234.56,
                    // rounds to 1235 and gives 12.35. Math.Round uses banker's rounding here, so
                    // 0.125 becomes 12.5, rounds to 12 and gives 0.12. Changing that constant also
                    // changes this precision.
                    formattedValue = Math.Round( args.Value * MaximumValueDefaultValue ) / MaximumValueDefaultValue;
                }

                // A value formatter gives the label its configured format. Otherwise ToString uses
                // the current culture, so the decimal separator follows the thread's culture.
                args.Label = valueFormatter != null ? valueFormatter.Format( formattedValue ) : formattedValue.ToString();
            }
            else
            {
                // The text may be null here; it is passed on as the label without any check.
                args.Label = text;
            }

            // A handler runs synchronously before the args are returned, and it may replace Label
            // or other fields.
            if (formatLabelEvent != null)
            {
                formatLabelEvent(this, args);
            }

            return args;
        }

        #endregion // Internal Methods

        #endregion //Methods
    }
}
