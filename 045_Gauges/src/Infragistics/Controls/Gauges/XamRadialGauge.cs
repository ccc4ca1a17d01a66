/*
 * Declares the styling, scale, needle, backing, tick, label and title properties of a radial gauge
 * control as dependency properties, and raises the label events used to place its title and
 * subtitle. Most change callbacks only cast the sender, while some route to RefreshLabels,
 * InvalidateUIEx, InvalidateScaler, the Synchronize dragging methods, or the highlight handlers.
 * Title and subtitle fonts are kept in ResolvedTitleFont and ResolvedSubtitleFont: any font
 * property change rebuilds them, reusing one lazily built static default when every compared value
 * matches. Labels go through two steps in order. RaiseFormatLabel produces the text and angle, and
 * its result is passed as formatArgs to RaiseAlignLabel. That method measures the text at the
 * optically scaled font size and centres it, then lets handlers adjust it.
 */
using System.Windows.Resources;
using System.ComponentModel;
using Infragistics.Windows.Licensing;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Windows.Interop;
using System.Runtime.CompilerServices;
using Infragistics;
namespace Infragistics.Controls.Gauges
{
	[WidgetModule("RadialGauge")]
	[Widget("RadialGauge")]
	[MainWidget("RadialGauge")]
	[WidgetElement, XamWrapper, WidgetDependencyProperty]
	[XamWrapperWidget("XamRadialGauge")]
	[XamiOSWidget("RadialGaugeView")]
	[XamAndroidWidget("RadialGaugeView")]
	[WFWidget("UltraRadialGauge", IsLicensed = true)]
	[WfWidgetDescription(true)]
	[UwpWidget("XamRadialGauge")]
	[Infragistics.Windows.Licensing.UltraLicense("XamRadialGauge", UltraLicenseAttribute.WpfProductType.WPXam)]
	[System.ComponentModel.LicenseProvider(typeof(UltraLicenseProvider))]
	public partial class XamRadialGauge : Control
	{
		#region Members

		/// <summary>
		/// Static cache for the default subtitle font, filled on the first call to
		/// GetDefaultSubtitleFont and then shared by every gauge instance in the process.
		/// </summary>
		private static FontInfo _DefaultSubtitleFont;
		/// <summary>
		/// Static cache for the default title font, filled on the first call to GetDefaultTitleFont
		/// and shared by every gauge instance in the same way as the subtitle cache.
		/// </summary>
		private static FontInfo _DefaultTitleFont;
		internal const string RangeBrushesPropertyName = "RangeBrushes";
		/// <summary>
		/// Default is null rather than a collection instance, so a gauge has no range brushes until
		/// a collection is assigned.
		/// </summary>
		public static readonly DependencyProperty RangeBrushesProperty = DependencyPropertyUtilities.Register(RangeBrushesPropertyName,  typeof(BrushCollection), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string RangeOutlinesPropertyName = "RangeOutlines";
		public static readonly DependencyProperty RangeOutlinesProperty = DependencyPropertyUtilities.Register(RangeOutlinesPropertyName,  typeof(BrushCollection), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double MinimumValueDefaultValue = 0.0;
		/// <summary>
		/// Instance storage kept next to MinimumValue; the label event arguments below report
		/// ActualMinimumValue and ActualMaximumValue rather than the raw MinimumValue and
		/// MaximumValue properties.
		/// </summary>
		private double _actualMinimumValue;
		internal const string MinimumValuePropertyName = "MinimumValue";
		/// <summary>
		/// With the defaults of 0 here and 100 for MaximumValue, the scale spans 0 to 100 until
		/// either property is set.
		/// </summary>
		public static readonly DependencyProperty MinimumValueProperty = DependencyPropertyUtilities.Register(MinimumValuePropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), MinimumValueDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		/// <summary>
		/// MaximumValueDefaultValue is also the rounding factor in RaiseFormatLabel, so changing
		/// this constant changes both the default maximum and the number of decimals shown in
		/// unformatted value labels.
		/// </summary>
		[WFSuppressWidgetMember]
		public const double MaximumValueDefaultValue = 100.0;
		internal const string MaximumValuePropertyName = "MaximumValue";
		public static readonly DependencyProperty MaximumValueProperty = DependencyPropertyUtilities.Register(MaximumValuePropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), MaximumValueDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string IntervalPropertyName = "Interval";
		/// <summary>
		/// Changing Interval calls RefreshLabels. LabelExtent, LabelInterval, BackingShape,
		/// DuplicateLabelOmissionStrategy and LabelFormat make the same call, so any of them
		/// rebuilds the labels at once.
		/// </summary>
		public static readonly DependencyProperty IntervalProperty = DependencyPropertyUtilities.Register(IntervalPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 10.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.RefreshLabels(); }));
		internal const string CenterXPropertyName = "CenterX";
		public static readonly DependencyProperty CenterXProperty = DependencyPropertyUtilities.Register(CenterXPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string CenterYPropertyName = "CenterY";
		public static readonly DependencyProperty CenterYProperty = DependencyPropertyUtilities.Register(CenterYPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string ValuePropertyName = "Value";
		/// <summary>
		/// A new Value first goes through CoerceValue, and the coerced result is what gets stored.
		/// After the change, InvalidateUIEx runs before OnValueChanged, so the redraw is requested
		/// before the change handler sees the new value.
		/// </summary>
		public static readonly DependencyProperty ValueProperty = DependencyPropertyUtilities.Register(ValuePropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateUIEx(); coreInstance.OnValueChanged((Double)n); }, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); return coreInstance.CoerceValue((Double)n);  }));
		internal const string HighlightValuePropertyName = "HighlightValue";
		/// <summary>
		/// Registered as object but defaulting to a boxed double; both the change and coerce
		/// callbacks unbox the value with a cast to Double, so any value stored here must be a
		/// boxed double or the cast throws InvalidCastException.
		/// </summary>
		public static readonly DependencyProperty HighlightValueProperty = DependencyPropertyUtilities.Register(HighlightValuePropertyName,  typeof(object), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateUIEx(); coreInstance.OnHighlightValueChanged((Double)n); }, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); return coreInstance.CoerceHighlightValue((Double)n);  }));
		internal const string ActualHighlightingOpacityPropertyName = "ActualHighlightingOpacity";
		private HighlightState _highlightNeedleState;
		internal const string HighlightingOpacityPropertyName = "HighlightingOpacity";
		/// <summary>
		/// Default opacity is 0.65; each change passes the new value to
		/// OnPropertyChangedForHighlight, unboxed as Double.
		/// </summary>
		public static readonly DependencyProperty HighlightingOpacityProperty = DependencyPropertyUtilities.Register(HighlightingOpacityPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.65, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.OnPropertyChangedForHighlight((Double)n); }));
		protected internal const string HighlightValueDisplayModePropertyName = "HighlightValueDisplayMode";
		/// <summary>
		/// Defaults to InteractiveValueDisplayMode.Native; each change hands the new mode to
		/// HighlightValueDisplayModeChanged.
		/// </summary>
		public static readonly DependencyProperty HighlightValueDisplayModeProperty = DependencyPropertyUtilities.Register(HighlightValueDisplayModePropertyName,  typeof(InteractiveValueDisplayMode), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), InteractiveValueDisplayMode.Native, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.HighlightValueDisplayModeChanged((InteractiveValueDisplayMode)n); }));
		internal const string ScaleStartAnglePropertyName = "ScaleStartAngle";
		/// <summary>
		/// The angle is a nullable double whose default is ClockwiseAutomaticStartAngle. Changes to
		/// it, to ScaleEndAngle or to ScaleSweepDirection call InvalidateScaler. The Scaler's
		/// StartAngle and EndAngle are what the label event arguments report.
		/// </summary>
		public static readonly DependencyProperty ScaleStartAngleProperty = DependencyPropertyUtilities.Register(ScaleStartAnglePropertyName, typeof(double?), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), ClockwiseAutomaticStartAngle, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateScaler(); }));
		internal const string ScaleEndAnglePropertyName = "ScaleEndAngle";
		public static readonly DependencyProperty ScaleEndAngleProperty = DependencyPropertyUtilities.Register(ScaleEndAnglePropertyName, typeof(double?), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), ClockwiseAutomaticEndAngle, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateScaler(); }));
		internal const string ScaleSweepDirectionPropertyName = "ScaleSweepDirection";
		/// <summary>
		/// The Clockwise default matches the clockwise automatic start and end angle defaults used
		/// by the two angle properties above.
		/// </summary>
		public static readonly DependencyProperty ScaleSweepDirectionProperty = DependencyPropertyUtilities.Register(ScaleSweepDirectionPropertyName,  typeof(RadialGaugeSweepDirection), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), RadialGaugeSweepDirection.Clockwise, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateScaler(); }));
		internal const string TransitionDurationPropertyName = "TransitionDuration";
		/// <summary>
		/// A new gauge uses 232 milliseconds for its transitions until this is set.
		/// </summary>
		public static readonly DependencyProperty TransitionDurationProperty = DependencyPropertyUtilities.Register(TransitionDurationPropertyName,  typeof(TimeSpan), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), TimeSpan.FromMilliseconds(232), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TransitionEasingFunctionPropertyName = "TransitionEasingFunction";
		/// <summary>
		/// The CubicEase default is created once when the type initializes, so every gauge that
		/// keeps the default refers to the same easing object.
		/// </summary>
		public static readonly DependencyProperty TransitionEasingFunctionProperty = DependencyPropertyUtilities.Register(TransitionEasingFunctionPropertyName,  typeof(IEasingFunction), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), new CubicEase() { EasingMode = EasingMode.EaseInOut }, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleBrushPropertyName = "NeedleBrush";
		public static readonly DependencyProperty NeedleBrushProperty = DependencyPropertyUtilities.Register(NeedleBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleOutlinePropertyName = "NeedleOutline";
		/// <summary>
		/// The default outline brush is looked up by resource key once, during static
		/// initialization. NeedlePivotOutline and BackingOutline both use the "Gauge_Dark_Brush_3"
		/// key instead.
		/// </summary>
		public static readonly DependencyProperty NeedleOutlineProperty = DependencyPropertyUtilities.Register(NeedleOutlinePropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), (Brush)ResolveResource(typeof(XamRadialGauge), "Gauge_Dark_Brush_5"), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleStartExtentPropertyName = "NeedleStartExtent";
		public static readonly DependencyProperty NeedleStartExtentProperty = DependencyPropertyUtilities.Register(NeedleStartExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.13, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleEndExtentPropertyName = "NeedleEndExtent";
		public static readonly DependencyProperty NeedleEndExtentProperty = DependencyPropertyUtilities.Register(NeedleEndExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 1.17, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleShapePropertyName = "NeedleShape";
		public static readonly DependencyProperty NeedleShapeProperty = DependencyPropertyUtilities.Register(NeedleShapePropertyName,  typeof(RadialNeedleShape), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), RadialNeedleShape.DefaultShape, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleStartWidthRatioPropertyName = "NeedleStartWidth";
		public static readonly DependencyProperty NeedleStartWidthRatioProperty = DependencyPropertyUtilities.Register(NeedleStartWidthRatioPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.01, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleEndWidthRatioPropertyName = "NeedleEndWidthRatio";
		public static readonly DependencyProperty NeedleEndWidthRatioProperty = DependencyPropertyUtilities.Register(NeedleEndWidthRatioPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.012, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleBaseFeatureWidthRatioPropertyName = "NeedleBaseFeatureWidthRatio";
		public static readonly DependencyProperty NeedleBaseFeatureWidthRatioProperty = DependencyPropertyUtilities.Register(NeedleBaseFeatureWidthRatioPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.0512, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedleBaseFeatureExtentPropertyName = "NeedleBaseFeatureExtent";
		public static readonly DependencyProperty NeedleBaseFeatureExtentProperty = DependencyPropertyUtilities.Register(NeedleBaseFeatureExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.43333, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedlePointFeatureWidthRatioPropertyName = "NeedlePointFeatureWidthRatio";
		public static readonly DependencyProperty NeedlePointFeatureWidthRatioProperty = DependencyPropertyUtilities.Register(NeedlePointFeatureWidthRatioPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.0309, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedlePointFeatureExtentPropertyName = "NeedlePointFeatureExtent";
		public static readonly DependencyProperty NeedlePointFeatureExtentProperty = DependencyPropertyUtilities.Register(NeedlePointFeatureExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.421, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedlePivotWidthRatioPropertyName = "NeedlePivotWidthRatio";
		public static readonly DependencyProperty NeedlePivotWidthRatioProperty = DependencyPropertyUtilities.Register(NeedlePivotWidthRatioPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.053, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedlePivotInnerWidthRatioPropertyName = "NeedlePivotInnerWidthRatio";
		public static readonly DependencyProperty NeedlePivotInnerWidthRatioProperty = DependencyPropertyUtilities.Register(NeedlePivotInnerWidthRatioPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedlePivotShapePropertyName = "NeedlePivotShape";
		public static readonly DependencyProperty NeedlePivotShapeProperty = DependencyPropertyUtilities.Register(NeedlePivotShapePropertyName,  typeof(RadialNeedlePivotShape), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), RadialNeedlePivotShape.Circle, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedlePivotBrushPropertyName = "NeedlePivotBrush";
		/// <summary>
		/// The transparent SolidColorBrush default is created once during type initialization and
		/// shared as the default by all instances.
		/// </summary>
		public static readonly DependencyProperty NeedlePivotBrushProperty = DependencyPropertyUtilities.Register(NeedlePivotBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), new SolidColorBrush(Colors.Transparent), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string NeedlePivotOutlinePropertyName = "NeedlePivotOutline";
		public static readonly DependencyProperty NeedlePivotOutlineProperty = DependencyPropertyUtilities.Register(NeedlePivotOutlinePropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), (Brush)ResolveResource(typeof(XamRadialGauge), "Gauge_Dark_Brush_3"), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal static readonly double NeedleStrokeThicknessDefaultValue = 1.0;
		internal const string NeedleStrokeThicknessPropertyName = "NeedleStrokeThickness";
		public static readonly DependencyProperty NeedleStrokeThicknessProperty = DependencyPropertyUtilities.Register(NeedleStrokeThicknessPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), NeedleStrokeThicknessDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal static readonly double NeedlePivotStrokeThicknessDefaultValue = 0.0;
		internal const string NeedlePivotStrokeThicknessPropertyName = "NeedlePivotStrokeThickness";
		public static readonly DependencyProperty NeedlePivotStrokeThicknessProperty = DependencyPropertyUtilities.Register(NeedlePivotStrokeThicknessPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), NeedlePivotStrokeThicknessDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double ScaleStartExtentDefaultValue = 0.5;
		internal const string ScaleStartExtentPropertyName = "ScaleStartExtent";
		/// <summary>
		/// ScaleStartExtent and ScaleEndExtent both call InvalidateUIEx on change. Their defaults
		/// of 0.5 and 0.57 equal TickStartExtent and TickEndExtent, so by default the major ticks
		/// cover the same band as the scale.
		/// </summary>
		public static readonly DependencyProperty ScaleStartExtentProperty = DependencyPropertyUtilities.Register(ScaleStartExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), ScaleStartExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateUIEx(); }));
		[WFSuppressWidgetMember]
		public const double ScaleEndExtentDefaultValue = 0.57;
		internal const string ScaleEndExtentPropertyName = "ScaleEndExtent";
		public static readonly DependencyProperty ScaleEndExtentProperty = DependencyPropertyUtilities.Register(ScaleEndExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), ScaleEndExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateUIEx(); }));
		[WFSuppressWidgetMember]
		public const double LabelExtentDefaultValue = 0.65;
		internal const string LabelExtentPropertyName = "LabelExtent";
		/// <summary>
		/// The 0.65 default is also the default of TitleExtent, so by default the title sits at the
		/// same extent as the scale labels.
		/// </summary>
		public static readonly DependencyProperty LabelExtentProperty = DependencyPropertyUtilities.Register(LabelExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), LabelExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.RefreshLabels(); }));
		internal const string LabelIntervalPropertyName = "LabelInterval";
		/// <summary>
		/// LabelInterval defaults to 10, the same as Interval, and like Interval it calls
		/// RefreshLabels when it changes.
		/// </summary>
		public static readonly DependencyProperty LabelIntervalProperty = DependencyPropertyUtilities.Register(LabelIntervalPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 10.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.RefreshLabels(); }));
		[WFSuppressWidgetMember]
		public const double TickStartExtentDefaultValue = 0.5;
		internal const string TickStartExtentPropertyName = "TickStartExtent";
		public static readonly DependencyProperty TickStartExtentProperty = DependencyPropertyUtilities.Register(TickStartExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), TickStartExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double TickEndExtentDefaultValue = 0.57;
		internal const string TickEndExtentPropertyName = "TickEndExtent";
		public static readonly DependencyProperty TickEndExtentProperty = DependencyPropertyUtilities.Register(TickEndExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), TickEndExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal static readonly double TickStrokeThicknessDefaultValue = 1.0;
		internal const string TickStrokeThicknessPropertyName = "TickStrokeThickness";
		public static readonly DependencyProperty TickStrokeThicknessProperty = DependencyPropertyUtilities.Register(TickStrokeThicknessPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), TickStrokeThicknessDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TickBrushPropertyName = "TickBrush";
		public static readonly DependencyProperty TickBrushProperty = DependencyPropertyUtilities.Register(TickBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), new SolidColorBrush(Colors.Black), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string FontBrushPropertyName = "FontBrush";
		public static readonly DependencyProperty FontBrushProperty = DependencyPropertyUtilities.Register(FontBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), new SolidColorBrush(Colors.Black), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double MinorTickStartExtentDefaultValue = 0.54;
		internal const string MinorTickStartExtentPropertyName = "MinorTickStartExtent";
		/// <summary>
		/// The minor tick defaults of 0.54 to 0.57 fall inside the 0.5 to 0.57 band used by the
		/// scale and the major ticks.
		/// </summary>
		public static readonly DependencyProperty MinorTickStartExtentProperty = DependencyPropertyUtilities.Register(MinorTickStartExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), MinorTickStartExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double MinorTickEndExtentDefaultValue = 0.57;
		internal const string MinorTickEndExtentPropertyName = "MinorTickEndExtent";
		public static readonly DependencyProperty MinorTickEndExtentProperty = DependencyPropertyUtilities.Register(MinorTickEndExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), MinorTickEndExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal static readonly double MinorTickStrokeThicknessDefaultValue = 1.0;
		internal const string MinorTickStrokeThicknessPropertyName = "MinorTickStrokeThickness";
		public static readonly DependencyProperty MinorTickStrokeThicknessProperty = DependencyPropertyUtilities.Register(MinorTickStrokeThicknessPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), MinorTickStrokeThicknessDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string MinorTickBrushPropertyName = "MinorTickBrush";
		public static readonly DependencyProperty MinorTickBrushProperty = DependencyPropertyUtilities.Register(MinorTickBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), new SolidColorBrush(Colors.Black), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string MinorTickCountPropertyName = "MinorTickCount";
		public static readonly DependencyProperty MinorTickCountProperty = DependencyPropertyUtilities.Register(MinorTickCountPropertyName,  typeof(int), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 4, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string ScaleBrushPropertyName = "ScaleBrush";
		public static readonly DependencyProperty ScaleBrushProperty = DependencyPropertyUtilities.Register(ScaleBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string BackingBrushPropertyName = "BackingBrush";
		public static readonly DependencyProperty BackingBrushProperty = DependencyPropertyUtilities.Register(BackingBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string BackingOutlinePropertyName = "BackingOutline";
		public static readonly DependencyProperty BackingOutlineProperty = DependencyPropertyUtilities.Register(BackingOutlinePropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), (Brush)ResolveResource(typeof(XamRadialGauge), "Gauge_Dark_Brush_3"), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal static readonly double BackingStrokeThicknessDefaultValue = 1.0;
		internal const string BackingStrokeThicknessPropertyName = "BackingStrokeThickness";
		public static readonly DependencyProperty BackingStrokeThicknessProperty = DependencyPropertyUtilities.Register(BackingStrokeThicknessPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), BackingStrokeThicknessDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double BackingOuterExtentDefaultValue = 0.82;
		internal const string BackingOuterExtentPropertyName = "BackingOuterExtent";
		public static readonly DependencyProperty BackingOuterExtentProperty = DependencyPropertyUtilities.Register(BackingOuterExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), BackingOuterExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string BackingOversweepPropertyName = "BackingOversweep";
		public static readonly DependencyProperty BackingOversweepProperty = DependencyPropertyUtilities.Register(BackingOversweepPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const double ScaleOversweepDefaultValue = 2.8;
		internal const string ScaleOversweepPropertyName = "ScaleOversweep";
		/// <summary>
		/// ScaleOversweep is one of the properties whose callback calls both InvalidateScaler and
		/// InvalidateUIEx, in that order.
		/// </summary>
		public static readonly DependencyProperty ScaleOversweepProperty = DependencyPropertyUtilities.Register(ScaleOversweepPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), ScaleOversweepDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.InvalidateScaler(); coreInstance.InvalidateUIEx(); }));
		internal const string ScaleOversweepShapePropertyName = "ScaleOversweepShape";
		public static readonly DependencyProperty ScaleOversweepShapeProperty = DependencyPropertyUtilities.Register(ScaleOversweepShapePropertyName,  typeof(RadialScaleOversweepShape), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), RadialScaleOversweepShape.DefaultShape, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double BackingCornerRadiusDefaultValue = 4.0;
		internal const string BackingCornerRadiusPropertyName = "BackingCornerRadius";
		public static readonly DependencyProperty BackingCornerRadiusProperty = DependencyPropertyUtilities.Register(BackingCornerRadiusPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), BackingCornerRadiusDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		[WFSuppressWidgetMember]
		public const double BackingInnerExtentDefaultValue = 0.12;
		internal const string BackingInnerExtentPropertyName = "BackingInnerExtent";
		public static readonly DependencyProperty BackingInnerExtentProperty = DependencyPropertyUtilities.Register(BackingInnerExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), BackingInnerExtentDefaultValue, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string BackingShapePropertyName = "BackingShape";
		/// <summary>
		/// BackingShape defaults to CircleFull; a change calls RefreshLabels, unlike the other
		/// backing properties.
		/// </summary>
		public static readonly DependencyProperty BackingShapeProperty = DependencyPropertyUtilities.Register(BackingShapePropertyName,  typeof(RadialGaugeBackingShape), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), RadialGaugeBackingShape.CircleFull, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.RefreshLabels(); }));
		internal const string RangesPropertyName = "Ranges";
		/// <summary>
		/// Ranges defaults to null rather than a shared collection, so no collection object is
		/// shared between gauges through the default.
		/// </summary>
		public static readonly DependencyProperty RangesProperty = DependencyPropertyUtilities.Register(RangesPropertyName,  typeof(RadialGaugeRangeCollection), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string RadiusMultiplierPropertyName = "RadiusMultiplier";
		public static readonly DependencyProperty RadiusMultiplierProperty = DependencyPropertyUtilities.Register(RadiusMultiplierPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 1.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string DuplicateLabelOmissionStrategyPropertyName = "DuplicateLabelOmissionStrategy";
		/// <summary>
		/// SkipEnd is the default strategy; any change calls RefreshLabels so the omission is
		/// applied again.
		/// </summary>
		public static readonly DependencyProperty DuplicateLabelOmissionStrategyProperty = DependencyPropertyUtilities.Register(DuplicateLabelOmissionStrategyPropertyName,  typeof(DuplicateLabelOmissionStrategy), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), DuplicateLabelOmissionStrategy.SkipEnd, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.RefreshLabels(); }));
		internal const string IsNeedleDraggingEnabledPropertyName = "IsNeedleDraggingEnabled";
		/// <summary>
		/// Each of the four dragging flags calls its own Synchronize method: the needle's enabled
		/// and constrained flags here and below, then the same pair for the highlight needle.
		/// </summary>
		public static readonly DependencyProperty IsNeedleDraggingEnabledProperty = DependencyPropertyUtilities.Register(IsNeedleDraggingEnabledPropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.SynchronizeNeedleDraggingEnabled(); }));
		internal const string IsNeedleDraggingConstrainedPropertyName = "IsNeedleDraggingConstrained";
		public static readonly DependencyProperty IsNeedleDraggingConstrainedProperty = DependencyPropertyUtilities.Register(IsNeedleDraggingConstrainedPropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.SynchronizeNeedleDraggingConstrained(); }));
		internal const string IsHighlightNeedleDraggingEnabledPropertyName = "IsHighlightNeedleDraggingEnabled";
		public static readonly DependencyProperty IsHighlightNeedleDraggingEnabledProperty = DependencyPropertyUtilities.Register(IsHighlightNeedleDraggingEnabledPropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.SynchronizeHighlightNeedleDraggingEnabled(); }));
		internal const string IsHighlightNeedleDraggingConstrainedPropertyName = "IsHighlightNeedleDraggingConstrained";
		public static readonly DependencyProperty IsHighlightNeedleDraggingConstrainedProperty = DependencyPropertyUtilities.Register(IsHighlightNeedleDraggingConstrainedPropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.SynchronizeHighlightNeedleDraggingConstrained(); }));
		internal const string LabelFormatPropertyName = "LabelFormat";
		/// <summary>
		/// A new LabelFormat calls RefreshLabels, so existing labels are rebuilt with the new
		/// format string.
		/// </summary>
		public static readonly DependencyProperty LabelFormatProperty = DependencyPropertyUtilities.Register(LabelFormatPropertyName,  typeof(string), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.RefreshLabels(); }));
		internal const string LabelFormatSpecifiersPropertyName = "LabelFormatSpecifiers";
		public static readonly DependencyProperty LabelFormatSpecifiersProperty = DependencyPropertyUtilities.Register(LabelFormatSpecifiersPropertyName,  typeof(FormatSpecifiersCollection), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		private Rect _viewport;
		/// <summary>
		/// Four point lists hold bounds for the needle and the highlight needle, in a pointer set
		/// and a touch set for each.
		/// </summary>
		private List<Point> _needleBoundingPoints;
		private List<Point> _needleTouchBoundingPoints;
		private List<Point> _highlightNeedleBoundingPoints;
		private List<Point> _highlightNeedleTouchBoundingPoints;
		internal const string TransitionProgressPropertyName = "TransitionProgress";
		private double _transitionProgress = 1.0;
		internal const string PixelScalingRatioPropertyName = "PixelScalingRatio";
		internal const string ActualPixelScalingRatioPropertyName = "ActualPixelScalingRatio";
		internal const string OpticalScalingEnabledPropertyName = "OpticalScalingEnabled";
		/// <summary>
		/// Optical scaling is on by default, with a 200 by 200 reference size in
		/// OpticalScalingSize. RaiseAlignLabel scales font sizes by OpticalScalingRatio.
		/// </summary>
		public static readonly DependencyProperty OpticalScalingEnabledProperty = DependencyPropertyUtilities.Register(OpticalScalingEnabledPropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), true, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string OpticalScalingSizePropertyName = "OpticalScalingSize";
		public static readonly DependencyProperty OpticalScalingSizeProperty = DependencyPropertyUtilities.Register(OpticalScalingSizePropertyName,  typeof(Size), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), new Size(200, 200), delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleTextPropertyName = "TitleText";
		public static readonly DependencyProperty TitleTextProperty = DependencyPropertyUtilities.Register(TitleTextPropertyName,  typeof(string), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleTextPropertyName = "SubtitleText";
		public static readonly DependencyProperty SubtitleTextProperty = DependencyPropertyUtilities.Register(SubtitleTextPropertyName,  typeof(string), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleAnglePropertyName = "TitleAngle";
		/// <summary>
		/// Title and subtitle both default to an angle of 90, and differ by default only in extent,
		/// 0.65 for the title and 0.5 for the subtitle.
		/// </summary>
		public static readonly DependencyProperty TitleAngleProperty = DependencyPropertyUtilities.Register(TitleAnglePropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 90.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleAnglePropertyName = "SubtitleAngle";
		public static readonly DependencyProperty SubtitleAngleProperty = DependencyPropertyUtilities.Register(SubtitleAnglePropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 90.0, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleExtentPropertyName = "TitleExtent";
		public static readonly DependencyProperty TitleExtentProperty = DependencyPropertyUtilities.Register(TitleExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.65, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleExtentPropertyName = "SubtitleExtent";
		public static readonly DependencyProperty SubtitleExtentProperty = DependencyPropertyUtilities.Register(SubtitleExtentPropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), 0.5, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleBrushPropertyName = "TitleBrush";
		public static readonly DependencyProperty TitleBrushProperty = DependencyPropertyUtilities.Register(TitleBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleBrushPropertyName = "SubtitleBrush";
		public static readonly DependencyProperty SubtitleBrushProperty = DependencyPropertyUtilities.Register(SubtitleBrushPropertyName,  typeof(Brush), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleDisplaysValuePropertyName = "TitleDisplaysValue";
		/// <summary>
		/// TitleDisplaysValue and SubtitleDisplaysValue both default to false.
		/// </summary>
		public static readonly DependencyProperty TitleDisplaysValueProperty = DependencyPropertyUtilities.Register(TitleDisplaysValuePropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleDisplaysValuePropertyName = "SubtitleDisplaysValue";
		public static readonly DependencyProperty SubtitleDisplaysValueProperty = DependencyPropertyUtilities.Register(SubtitleDisplaysValuePropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleSnapsToNeedlePivotPropertyName = "TitleSnapsToNeedlePivot";
		public static readonly DependencyProperty TitleSnapsToNeedlePivotProperty = DependencyPropertyUtilities.Register(TitleSnapsToNeedlePivotPropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleSnapsToNeedlePivotPropertyName = "SubtitleSnapsToNeedlePivot";
		public static readonly DependencyProperty SubtitleSnapsToNeedlePivotProperty = DependencyPropertyUtilities.Register(SubtitleSnapsToNeedlePivotPropertyName,  typeof(bool), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), false, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleFormatPropertyName = "SubtitleFormat";
		public static readonly DependencyProperty SubtitleFormatProperty = DependencyPropertyUtilities.Register(SubtitleFormatPropertyName,  typeof(string), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleFormatSpecifiersPropertyName = "SubtitleFormatSpecifiers";
		public static readonly DependencyProperty SubtitleFormatSpecifiersProperty = DependencyPropertyUtilities.Register(SubtitleFormatSpecifiersPropertyName,  typeof(FormatSpecifiersCollection), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleFormatPropertyName = "TitleFormat";
		public static readonly DependencyProperty TitleFormatProperty = DependencyPropertyUtilities.Register(TitleFormatPropertyName,  typeof(string), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string TitleFormatSpecifiersPropertyName = "TitleFormatSpecifiers";
		public static readonly DependencyProperty TitleFormatSpecifiersProperty = DependencyPropertyUtilities.Register(TitleFormatSpecifiersPropertyName,  typeof(FormatSpecifiersCollection), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), null, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); }));
		internal const string SubtitleFontFamilyPropertyName = "SubtitleFontFamily";
		/// <summary>
		/// Each of the five subtitle font properties assigns ResolvedSubtitleFont from
		/// ResolveSubtitleFont. That method reads all five current values, so the resolved font
		/// stays in step whichever property changed.
		/// </summary>
		public static readonly DependencyProperty SubtitleFontFamilyProperty = DependencyPropertyUtilities.Register(SubtitleFontFamilyPropertyName,  typeof(FontFamily), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontFamily, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedSubtitleFont = coreInstance.ResolveSubtitleFont(); }));
		internal const string SubtitleFontSizePropertyName = "SubtitleFontSize";
		public static readonly DependencyProperty SubtitleFontSizeProperty = DependencyPropertyUtilities.Register(SubtitleFontSizePropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesSubtitleSize, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedSubtitleFont = coreInstance.ResolveSubtitleFont(); }));
		internal const string SubtitleFontStretchPropertyName = "SubtitleFontStretch";
		public static readonly DependencyProperty SubtitleFontStretchProperty = DependencyPropertyUtilities.Register(SubtitleFontStretchPropertyName,  typeof(FontStretch), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontStretch, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedSubtitleFont = coreInstance.ResolveSubtitleFont(); }));
		internal const string SubtitleFontStylePropertyName = "SubtitleFontStyle";
		public static readonly DependencyProperty SubtitleFontStyleProperty = DependencyPropertyUtilities.Register(SubtitleFontStylePropertyName,  typeof(FontStyle), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontStyle, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedSubtitleFont = coreInstance.ResolveSubtitleFont(); }));
		internal const string SubtitleFontWeightPropertyName = "SubtitleFontWeight";
		public static readonly DependencyProperty SubtitleFontWeightProperty = DependencyPropertyUtilities.Register(SubtitleFontWeightPropertyName,  typeof(FontWeight), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontWeight, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedSubtitleFont = coreInstance.ResolveSubtitleFont(); }));
		internal const string TitleFontFamilyPropertyName = "TitleFontFamily";
		/// <summary>
		/// The five title font properties do the same for ResolvedTitleFont through
		/// ResolveTitleFont, each change rebuilding the font from all five current title values.
		/// </summary>
		public static readonly DependencyProperty TitleFontFamilyProperty = DependencyPropertyUtilities.Register(TitleFontFamilyPropertyName,  typeof(FontFamily), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontFamily, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedTitleFont = coreInstance.ResolveTitleFont(); }));
		internal const string TitleFontSizePropertyName = "TitleFontSize";
		public static readonly DependencyProperty TitleFontSizeProperty = DependencyPropertyUtilities.Register(TitleFontSizePropertyName,  typeof(double), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesTitleSize, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedTitleFont = coreInstance.ResolveTitleFont(); }));
		internal const string TitleFontStretchPropertyName = "TitleFontStretch";
		public static readonly DependencyProperty TitleFontStretchProperty = DependencyPropertyUtilities.Register(TitleFontStretchPropertyName,  typeof(FontStretch), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontStretch, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedTitleFont = coreInstance.ResolveTitleFont(); }));
		internal const string TitleFontStylePropertyName = "TitleFontStyle";
		public static readonly DependencyProperty TitleFontStyleProperty = DependencyPropertyUtilities.Register(TitleFontStylePropertyName,  typeof(FontStyle), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontStyle, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedTitleFont = coreInstance.ResolveTitleFont(); }));
		internal const string TitleFontWeightPropertyName = "TitleFontWeight";
		public static readonly DependencyProperty TitleFontWeightProperty = DependencyPropertyUtilities.Register(TitleFontWeightPropertyName,  typeof(FontWeight), typeof(XamRadialGauge), new PropertyMetadata(typeof(XamRadialGauge), FontDefaults.GaugesFontWeight, delegate(DependencyObject d, object n) { XamRadialGauge coreInstance = (d as XamRadialGauge); coreInstance.ResolvedTitleFont = coreInstance.ResolveTitleFont(); }));
		#endregion Members

		#region Methods

		#region Internal Skin-able Methods
		/// <summary>
		/// Returns the shared default subtitle font. The first call builds it from the gauge font
		/// defaults and later calls return that same object, so any change to its fields would be
		/// seen by every caller.
		/// </summary>
		internal static FontInfo GetDefaultSubtitleFont()
		{
			if (_DefaultSubtitleFont != null)
			{
				return _DefaultSubtitleFont;
			}
			// The default includes FontVariant, which ResolveSubtitleFont does not compare, so
			// only size, style, family, weight and stretch decide whether this instance is reused.
			_DefaultSubtitleFont = new FontInfo()
			{
				FontSize = FontDefaults.GaugesSubtitleSize,
				FontStyle = FontDefaults.GaugesFontStyle,
				FontFamily = FontDefaults.GaugesFontFamily,
				FontWeight = FontDefaults.GaugesFontWeight,
				FontStretch = FontDefaults.GaugesFontStretch,
				FontVariant = FontDefaults.GaugesFontVariant
			};
			return _DefaultSubtitleFont;
		}

		/// <summary>
		/// Same lazy cache as GetDefaultSubtitleFont, differing only in taking its FontSize from
		/// GaugesTitleSize.
		/// </summary>
		internal static FontInfo GetDefaultTitleFont()
		{
			if (_DefaultTitleFont != null)
			{
				return _DefaultTitleFont;
			}
			_DefaultTitleFont = new FontInfo()
			{
				FontSize = FontDefaults.GaugesTitleSize,
				FontStyle = FontDefaults.GaugesFontStyle,
				FontFamily = FontDefaults.GaugesFontFamily,
				FontWeight = FontDefaults.GaugesFontWeight,
				FontStretch = FontDefaults.GaugesFontStretch,
				FontVariant = FontDefaults.GaugesFontVariant
			};
			return _DefaultTitleFont;
		}

		#endregion // Internal Skin-able Methods

		#region Internal Helper Methods
		/// <summary>
		/// Returns the cached default subtitle font when the current size, style, family, weight
		/// and stretch all match it, and otherwise a new FontInfo built from the current values.
		/// The result is stored in ResolvedSubtitleFont by the font property callbacks.
		/// </summary>
		private FontInfo ResolveSubtitleFont()
		{
			FontInfo d = GetDefaultSubtitleFont();
			// The checks are nested in the order size, style plus family, weight, stretch; the
			// first mismatch skips the rest and falls through to building a new FontInfo.
			if (SubtitleFontSize == d.FontSize == true)
			{
				FontStyle g = SubtitleFontStyle;
				// The family is compared by reference through the object casts, so a FontFamily
				// that names the same family but is a different object counts as a mismatch and
				// produces a new FontInfo.
				if (g == d.FontStyle == true && 
					(object)this.SubtitleFontFamily == (object)d.FontFamily)
				{
					FontWeight l = SubtitleFontWeight;
					if (l == d.FontWeight == true)
					{
						FontStretch o = SubtitleFontStretch;
						if (o == d.FontStretch == true)
						{
							// Every compared value matches, so the shared static default is
							// returned instead of a new object.
							return d;
						}
					}
				}
			}
			// A fresh FontInfo is built on every call that reaches this point, even if an equal
			// one was built before.
			return new FontInfo()
			{
				FontSize = this.SubtitleFontSize,
				FontStyle = this.SubtitleFontStyle,
				FontFamily = this.SubtitleFontFamily,
				FontWeight = this.SubtitleFontWeight,
				FontStretch = this.SubtitleFontStretch,
			};
		}
		/// <summary>
		/// Mirrors ResolveSubtitleFont for the title: it returns the cached default title font on a
		/// full match of size, style, family by reference, weight and stretch, and otherwise a new
		/// FontInfo. The title font property callbacks store the result in ResolvedTitleFont.
		/// </summary>
		private FontInfo ResolveTitleFont()
		{
			FontInfo d = GetDefaultTitleFont();
			if (TitleFontSize == d.FontSize == true)
			{
				FontStyle g = TitleFontStyle;
				if (g == d.FontStyle == true && 
					(object)this.TitleFontFamily == (object)d.FontFamily)
				{
					FontWeight l = TitleFontWeight;
					if (l == d.FontWeight == true)
					{
						FontStretch o = TitleFontStretch;
						if (o == d.FontStretch == true)
						{
							return d;
						}
					}
				}
			}
			return new FontInfo()
			{
				FontSize = this.TitleFontSize,
				FontStyle = this.TitleFontStyle,
				FontFamily = this.TitleFontFamily,
				FontWeight = this.TitleFontWeight,
				FontStretch = this.TitleFontStretch,
			};
		}
		#endregion // Internal Helper Methods
		#endregion //Methods

		#region CLR Event Accessors

		#region AlignTitle

		/// <summary>
		/// An event that allows you to reposition the gauge title aside from the default radial position determined by the gauge.
		/// </summary>
		public event AlignRadialGaugeLabelHandler AlignTitle;

		#endregion // AlignTitle
		#region AlignSubtitle

		/// <summary>
		/// An event that allows you to reposition the gauge subtitle aside from the default radial position determined by the gauge.
		/// </summary>
		public event AlignRadialGaugeLabelHandler AlignSubtitle;

		#endregion // AlignSubtitle
		#region FormatTitle

		/// <summary>
		/// An event that allows you to change the string that appears in the title.
		/// </summary>
		public event FormatRadialGaugeLabelHandler FormatTitle;

		#endregion // FormatTitle
		#region FormatSubtitle

		/// <summary>
		/// An event that allows you to change the string that appears in the subtitle.
		/// </summary>
		public event FormatRadialGaugeLabelHandler FormatSubtitle;

		#endregion // FormatSubtitle

		#endregion // CLR Event Accessors

		/// <summary>
		/// Builds the format arguments for one label and lets the given handler rewrite them. The
		/// handler is a parameter, so one method serves any FormatRadialGaugeLabelHandler, such as
		/// FormatTitle or FormatSubtitle. The returned arguments are meant to be passed as
		/// formatArgs to RaiseAlignLabel.
		/// </summary>
		internal FormatRadialGaugeLabelEventArgs RaiseFormatLabel(double value, double angle, string text,
			bool displayValue, BindingFormatter valueFormatter, FormatRadialGaugeLabelHandler formatLabelEvent)
		{
			FormatRadialGaugeLabelEventArgs args = new FormatRadialGaugeLabelEventArgs();
			// StartAngle and EndAngle are copied from the Scaler unchanged, while the label's own
			// angle goes through MathUtil.Radians before handlers see it.
			args.StartAngle = this.Scaler.StartAngle;
			args.EndAngle = this.Scaler.EndAngle;
			args.ActualMinimumValue = this.ActualMinimumValue;
			args.ActualMaximumValue = this.ActualMaximumValue;
			args.Angle = MathUtil.Radians(angle);
			args.Value = value;

			// roundedValue starts as the raw value, so the formatter branch receives the unrounded
			// number.
			double roundedValue = value;
			// When displayValue is false the supplied text becomes the label as is, and no
			// rounding or formatting takes place.
			if (!displayValue)
			{
				args.Label = text;
			}
			else
			{
				// When a valueFormatter is supplied, the raw value is kept unrounded and the
				// formatter gives the label its configured format.
				if (valueFormatter == null)
				{
					// Rounds to two decimals by scaling by 100. For example, 42.3456 becomes
					// 4234.56, rounds to 4235 and gives 42.35. Math.Round uses round-half-to-even
					// by default, so 0.125 becomes 12.5, rounds to 12, and gives 0.12.
					roundedValue = Math.Round(args.Value * MaximumValueDefaultValue) / MaximumValueDefaultValue;
				}

				// Without a formatter, double.ToString uses the current culture, so 42.35 appears
				// as "42,35" where the comma is the decimal separator.
				args.Label = valueFormatter != null ? valueFormatter.Format(roundedValue) : roundedValue.ToString();
			}

			// The handler runs synchronously and may replace Label or other fields; whatever it
			// leaves in args is what the caller gets back.
			if (formatLabelEvent != null)
			{
				formatLabelEvent(this, args);
			}

			// Returns the same arguments object the handler saw, including any changes it made.
			return args;
		}

		/// <summary>
		/// Builds the alignment arguments for a label that RaiseFormatLabel has already formatted.
		/// It measures the text with the getTextSize callback at the optically scaled font size and
		/// centres it with negative half-size offsets. If a handler changes FontSize, it scales
		/// that size, measures again and keeps the handler's shift.
		/// </summary>
		internal AlignRadialGaugeLabelEventArgs RaiseAlignLabel(double extent, Brush brush, FontInfo textFont, FormatRadialGaugeLabelEventArgs formatArgs, AlignRadialGaugeLabelHandler alignLabelEvent, Func<System.Windows.Controls.TextBlock, FontInfo, Size> getTextSize)
		{
			// The starting font size is the font's size scaled by OpticalScalingRatio; it is saved
			// so the check after the handler can tell whether the size was changed.
			double opticalScaledFontSize = textFont.ScaleSize(this.OpticalScalingRatio);

			AlignRadialGaugeLabelEventArgs args = new AlignRadialGaugeLabelEventArgs();
			args.StartAngle = this.Scaler.StartAngle;
			args.EndAngle = this.Scaler.EndAngle;
			args.ActualMinimumValue = this.ActualMinimumValue;
			args.ActualMaximumValue = this.ActualMaximumValue;
			// Angle, Value and Label are copied from the format step, so an angle already
			// converted there and any label a format handler rewrote carry through to alignment.
			args.Angle = formatArgs.Angle;
			args.Value = formatArgs.Value;
			args.Label = formatArgs.Label;
			args.Extent = extent;
			args.Brush = brush;
			args.FontSize = opticalScaledFontSize;
			// The font used for measuring carries the scaled size, so the measured width and
			// height match the size that will be drawn.
			FontInfo adjustedFont = textFont.UpdateSize(args.FontSize);
			// Measuring goes through the caller's getTextSize callback with a new TextBlock
			// holding the label text; the same callback measures again if the handler changes the
			// font size.
			Size actualSize = getTextSize(new System.Windows.Controls.TextBlock() { Text = args.Label }, adjustedFont);
			args.Width = actualSize.Width;
			args.Height = actualSize.Height;
			// Negative half-size offsets centre the label on its anchor. For example, a 40 by 16
			// label gets OffsetX -20 and OffsetY -8.
			args.OffsetX = -1 * (actualSize.Width / 2);
			args.OffsetY = -1 * (actualSize.Height / 2);

			// The centred offsets are saved before the handler runs so that any shift the handler
			// applies can be measured against them afterwards.
			double widthOffset = args.OffsetX;
			double heightOffset = args.OffsetY;

			if (alignLabelEvent != null)
			{
				alignLabelEvent(this, args);
				// Only a FontSize different from the scaled size triggers a new measurement. A
				// handler that leaves it alone, or sets it to exactly that scaled value, keeps its
				// own Width, Height and offsets unchanged.
				if (args.FontSize != opticalScaledFontSize)
				{
					// A changed size is multiplied by OpticalScalingRatio, so a handler's FontSize
					// is treated as unscaled. With a ratio of 1.5, a handler that sets 10 ends up
					// with 15.
					args.FontSize *= this.OpticalScalingRatio;
					// The size is applied to the already adjusted font and then measured again,
					// because the larger or smaller text changes the centring offsets.
					adjustedFont = adjustedFont.UpdateSize((args.FontSize));
					actualSize = getTextSize(new System.Windows.Controls.TextBlock() { Text = args.Label }, adjustedFont);
					args.Width = actualSize.Width;
					args.Height = actualSize.Height;
					// Each offset becomes the new centring offset plus the handler's shift from
					// the saved one. For example, if the handler moved OffsetX from -20 to -10 and
					// the text now measures 60 wide, OffsetX becomes -30 + 10 = -20.
					args.OffsetX = -1 * (actualSize.Width / 2) + (args.OffsetX - widthOffset);
					args.OffsetY = -1 * (actualSize.Height / 2) + (args.OffsetY - heightOffset);
				}
			}

			// Returns the arguments with the final size, measurements and offsets for the caller
			// to place the label.
			return args;
		}

	}
}
