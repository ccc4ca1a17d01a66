/*
 * Registers every dependency property of the radial gauge in one static constructor. The
 * constructor runs once for the type, before any gauge is created and before any of these static
 * fields is read. Each registration pairs a name constant with a CLR type, a default value and a
 * change callback. Every callback casts the sender to the gauge and passes the property name, old
 * value and new value to the instance's OnPropertyChanged, so the reaction to a change is decided
 * there and not here. Defaults that are computed (pixel-scaled stroke thicknesses and font
 * metrics) are produced just before or inside the registration that needs them, and the type is
 * handed to ThemeManager as the final step.
 */
using Infragistics;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.DataVisualization;
using Infragistics.Reveal.Themes;
using Infragistics.Reveal.Windows.Licensing;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;

namespace Infragistics.Reveal.Controls.Gauges
{
    public partial class XamRadialGauge : Control
    {
        #region Constructors
        
        /// <summary>
        /// The body runs top to bottom exactly once, so the order of statements matters. A default
        /// that comes from a static field or helper is read at the moment Register is called, and
        /// it must be ready above that call. DependencyProperty.Register throws if the same name is
        /// registered twice for one owner type, so each name constant used below must be distinct.
        /// Any exception thrown here fails the type initializer, and every later use of
        /// XamRadialGauge then throws TypeInitializationException.
        /// </summary>
        static XamRadialGauge()
        {
            // These three cached font fields are reset to null before the font registrations near
            // the end call GetDefaultSubtitleFont. Those calls therefore see these fields as null
            // at this point in the constructor, whatever the field declarations set them to.
            // Moving these assignments below those registrations would change what state the
            // helper starts from.
            _DefaultSubtitleFont = null;
            _DefaultTitleFont = null;
            _DefaultHighlightLabelFont = null;

            // Range fills are a BrushCollection with a null default. WPF stores a single default
            // object in the metadata and returns it for every instance that has no local value. A
            // non-null collection here would therefore be one list shared and mutated by all
            // gauges, while null gives each gauge nothing until a collection is assigned.
            RangeBrushesProperty = DependencyProperty.Register(
                RangeBrushesPropertyName,
                typeof(BrushCollection),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(RangeBrushesPropertyName, e.OldValue, e.NewValue)));

            // Range outlines use the same type and the same null default as RangeBrushes. The two
            // lambdas differ only in the name they pass, which is the only way OnPropertyChanged
            // can tell the two collections apart.
            RangeOutlinesProperty = DependencyProperty.Register(
                RangeOutlinesPropertyName,
                typeof(BrushCollection),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(RangeOutlinesPropertyName, e.OldValue, e.NewValue)));

            // For a double property, Register checks the default against typeof(double) and throws
            // ArgumentException for a boxed int. That is why the default is written 0d and not 0.
            // A plain integer literal here would fail the whole static constructor, not just this
            // property.
            MinimumValueProperty = DependencyProperty.Register(
                MinimumValuePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(MinimumValuePropertyName, e.OldValue, e.NewValue)));

            // The maximum default comes from the MaximumValueDefaultValue constant, while the
            // minimum above is written inline as 0d. Value below also defaults to 0d, so a new
            // gauge starts with its value equal to its minimum.
            MaximumValueProperty = DependencyProperty.Register(
                MaximumValuePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    MaximumValueDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(MaximumValuePropertyName, e.OldValue, e.NewValue)));

            // Interval defaults to double.NaN instead of a number. NaN compares unequal to every
            // value, itself included. Code that reads this property has to use double.IsNaN to
            // recognise the default; a test such as Interval == double.NaN is always false.
            IntervalProperty = DependencyProperty.Register(
                IntervalPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(IntervalPropertyName, e.OldValue, e.NewValue)));

            // CenterX and CenterY share the default 0.5 and are registered as separate properties
            // with separate names. Each axis reaches OnPropertyChanged on its own, so setting both
            // produces two callbacks, one per axis.
            CenterXProperty = DependencyProperty.Register(
                CenterXPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.5d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(CenterXPropertyName, e.OldValue, e.NewValue)));

            CenterYProperty = DependencyProperty.Register(
                CenterYPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.5d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(CenterYPropertyName, e.OldValue, e.NewValue)));

            // Value defaults to the finite number 0d, whereas HighlightValue below starts at
            // double.NaN. A freshly created gauge therefore always holds a numeric Value, even
            // though its highlight value is not a number until it is set.
            ValueProperty = DependencyProperty.Register(
                ValuePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ValuePropertyName, e.OldValue, e.NewValue)));

            // HighlightValue uses the same NaN default as Interval and the needle geometry ratios.
            // The same rule applies: only double.IsNaN detects the untouched default.
            HighlightValueProperty = DependencyProperty.Register(
                HighlightValuePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightValuePropertyName, e.OldValue, e.NewValue)));

            // The highlight opacity defaults to 0.5 as a double literal, which keeps it consistent
            // with its typeof(double) registration.
            HighlightValueOpacityProperty = DependencyProperty.Register(
                HighlightValueOpacityPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.5d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightValueOpacityPropertyName, e.OldValue, e.NewValue)));

            // For an enum-typed property the default must be a member of that enum.
            // HighlightedValueDisplayMode.Auto satisfies the type check in Register, whereas a
            // bare integer would be rejected as the wrong type.
            HighlightValueDisplayModeProperty = DependencyProperty.Register(
                HighlightValueDisplayModePropertyName,
                typeof(HighlightedValueDisplayMode),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    HighlightedValueDisplayMode.Auto,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightValueDisplayModePropertyName, e.OldValue, e.NewValue)));

            // The scale starts at 135 degrees and ends at 45 with a clockwise sweep, so the end
            // angle is numerically smaller than the start angle. Measured forward from 135 through
            // 360 to 45, the span is 360 - 135 + 45 = 270 degrees. Any code that derives the arc
            // from these two numbers has to wrap past 360 rather than subtract 45 - 135 = -90.
            ScaleStartAngleProperty = DependencyProperty.Register(
                ScaleStartAnglePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    135d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ScaleStartAnglePropertyName, e.OldValue, e.NewValue)));

            ScaleEndAngleProperty = DependencyProperty.Register(
                ScaleEndAnglePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    45d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ScaleEndAnglePropertyName, e.OldValue, e.NewValue)));

            // SweepDirection here is the System.Windows.Media enum, and its default is Clockwise.
            // Changing it reaches OnPropertyChanged under ScaleSweepDirectionPropertyName, like
            // every other property in this constructor.
            ScaleSweepDirectionProperty = DependencyProperty.Register(
                ScaleSweepDirectionPropertyName,
                typeof(SweepDirection),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    SweepDirection.Clockwise,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ScaleSweepDirectionPropertyName, e.OldValue, e.NewValue)));

            // TransitionDuration is registered as int, so its default must be the int literal 0.
            // Writing 0d here would make Register throw for the type mismatch, the reverse of the
            // rule for the double properties above.
            TransitionDurationProperty = DependencyProperty.Register(
                TransitionDurationPropertyName,
                typeof(int),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TransitionDurationPropertyName, e.OldValue, e.NewValue)));

            // This callback reaches the gauge through an as-cast followed by member access, where
            // most of the others use a direct cast. For a sender that is a gauge, both forms reach
            // the same OnPropertyChanged call. The easing function defaults to null.
            TransitionEasingFunctionProperty = DependencyProperty.Register(
                TransitionEasingFunctionPropertyName,
                typeof(EasingFunctionBase),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    null,
                    (sender, e) => (sender as XamRadialGauge).OnPropertyChanged(TransitionEasingFunctionPropertyName, e.OldValue, e.NewValue)));

            // The needle fill and outline default to null, like every Brush property in this
            // constructor. No brush object is stored in the metadata, so a gauge has no local
            // brush until one is assigned.
            NeedleBrushProperty = DependencyProperty.Register(
                NeedleBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleBrushPropertyName, e.OldValue, e.NewValue)));

            NeedleOutlineProperty = DependencyProperty.Register(
                NeedleOutlinePropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleOutlinePropertyName, e.OldValue, e.NewValue)));

            // Both needle extents default to double.NaN, as do all of the needle width-ratio and
            // feature properties that follow. Any reader of these values has to check them with
            // double.IsNaN before using them in arithmetic, since NaN carries through every
            // calculation it enters.
            NeedleStartExtentProperty = DependencyProperty.Register(
                NeedleStartExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleStartExtentPropertyName, e.OldValue, e.NewValue)));

            NeedleEndExtentProperty = DependencyProperty.Register(
                NeedleEndExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleEndExtentPropertyName, e.OldValue, e.NewValue)));

            // The needle shape defaults to the Trapezoid member of RadialGaugeNeedleShape. It is
            // an enum default, so it passes the type check in Register without any cast.
            NeedleShapeProperty = DependencyProperty.Register(
                NeedleShapePropertyName,
                typeof(RadialGaugeNeedleShape),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    RadialGaugeNeedleShape.Trapezoid,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleShapePropertyName, e.OldValue, e.NewValue)));

            // The needle start and end width ratios, registered here and below, are separate
            // properties that both default to NaN. Setting one does not change the other; each
            // fires its own callback with its own name.
            NeedleStartWidthRatioProperty = DependencyProperty.Register(
                NeedleStartWidthRatioPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleStartWidthRatioPropertyName, e.OldValue, e.NewValue)));

            NeedleEndWidthRatioProperty = DependencyProperty.Register(
                NeedleEndWidthRatioPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleEndWidthRatioPropertyName, e.OldValue, e.NewValue)));

            // The base-feature and point-feature width ratios and extents are four more
            // independent doubles, each defaulting to NaN. Each passes its own name constant, so
            // OnPropertyChanged receives a distinct name for every one of them.
            NeedleBaseFeatureWidthRatioProperty = DependencyProperty.Register(
                NeedleBaseFeatureWidthRatioPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleBaseFeatureWidthRatioPropertyName, e.OldValue, e.NewValue)));

            NeedleBaseFeatureExtentProperty = DependencyProperty.Register(
                NeedleBaseFeatureExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleBaseFeatureExtentPropertyName, e.OldValue, e.NewValue)));

            NeedlePointFeatureWidthRatioProperty = DependencyProperty.Register(
                NeedlePointFeatureWidthRatioPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePointFeatureWidthRatioPropertyName, e.OldValue, e.NewValue)));

            NeedlePointFeatureExtentProperty = DependencyProperty.Register(
                NeedlePointFeatureExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePointFeatureExtentPropertyName, e.OldValue, e.NewValue)));

            // The pivot outer and inner width ratios also default to NaN and are registered as
            // separate doubles, with separate change notifications.
            NeedlePivotWidthRatioProperty = DependencyProperty.Register(
                NeedlePivotWidthRatioPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePivotWidthRatioPropertyName, e.OldValue, e.NewValue)));

            NeedlePivotInnerWidthRatioProperty = DependencyProperty.Register(
                NeedlePivotInnerWidthRatioPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    double.NaN,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePivotInnerWidthRatioPropertyName, e.OldValue, e.NewValue)));

            // The pivot shape defaults to RadialGaugePivotShape.CircleOverlay. The pivot fill and
            // outline brushes registered next default to null.
            NeedlePivotShapeProperty = DependencyProperty.Register(
                NeedlePivotShapePropertyName,
                typeof(RadialGaugePivotShape),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    RadialGaugePivotShape.CircleOverlay,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePivotShapePropertyName, e.OldValue, e.NewValue)));

            NeedlePivotBrushProperty = DependencyProperty.Register(
                NeedlePivotBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePivotBrushPropertyName, e.OldValue, e.NewValue)));

            NeedlePivotOutlineProperty = DependencyProperty.Register(
                NeedlePivotOutlinePropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePivotOutlinePropertyName, e.OldValue, e.NewValue)));

            // The default is computed into NeedleStrokeThicknessDefaultValue before Register reads
            // it. If the two statements were swapped, the metadata would capture the field's
            // earlier value (0 for an unassigned static double). The double is boxed into the
            // metadata when Register is called, so assigning the field again later would not
            // change the registered default.
            NeedleStrokeThicknessDefaultValue = DeviceUtils.ToPixelUnits(1);
            NeedleStrokeThicknessProperty = DependencyProperty.Register(
                NeedleStrokeThicknessPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    NeedleStrokeThicknessDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedleStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

            // The pivot stroke default is built the same way, converting 1 through
            // DeviceUtils.ToPixelUnits. It is kept in its own field, so the pivot and needle
            // defaults can be changed independently.
            NeedlePivotStrokeThicknessDefaultValue = DeviceUtils.ToPixelUnits(1);
            NeedlePivotStrokeThicknessProperty = DependencyProperty.Register(
                NeedlePivotStrokeThicknessPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    NeedlePivotStrokeThicknessDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(NeedlePivotStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

            // The scale extents default to 0.5 and 0.57, which differ by 0.07. The tick extents
            // registered below use the same 0.5 and 0.57, so by default the major ticks cover the
            // same start-to-end band as the scale.
            ScaleStartExtentProperty = DependencyProperty.Register(
                ScaleStartExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.5d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ScaleStartExtentPropertyName, e.OldValue, e.NewValue)));

            ScaleEndExtentProperty = DependencyProperty.Register(
                ScaleEndExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.57d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ScaleEndExtentPropertyName, e.OldValue, e.NewValue)));

            // The label extent default comes from LabelExtentDefaultValue rather than an inline
            // literal. Changing that constant therefore changes the metadata default.
            LabelExtentProperty = DependencyProperty.Register(
                LabelExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(LabelExtentDefaultValue, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(LabelExtentPropertyName, e.OldValue, e.NewValue)));

            // LabelInterval, like Interval, defaults to NaN. The two are separate properties, and
            // setting Interval does not change the value stored for LabelInterval.
            LabelIntervalProperty = DependencyProperty.Register(
                LabelIntervalPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(double.NaN, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(LabelIntervalPropertyName, e.OldValue, e.NewValue)));

            // The tick start extent defaults to 0.5, the same as ScaleStartExtent, and the tick
            // end extent below defaults to 0.57, the same as ScaleEndExtent. The two sets are
            // independent properties that only share default numbers.
            TickStartExtentProperty = DependencyProperty.Register(
                TickStartExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.5d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TickStartExtentPropertyName, e.OldValue, e.NewValue)));

            TickEndExtentProperty = DependencyProperty.Register(
                TickEndExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.57d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TickEndExtentPropertyName, e.OldValue, e.NewValue)));

            // Major ticks default to ToPixelUnits(3d) and minor ticks further down to
            // ToPixelUnits(2d). Both pass through the same conversion, so in device terms the
            // major default stays at 3/2 of the minor default. As with the needle thickness, the
            // field is assigned before the registration that reads it.
            TickStrokeThicknessDefaultValue = DeviceUtils.ToPixelUnits(3d);
            TickStrokeThicknessProperty = DependencyProperty.Register(
                TickStrokeThicknessPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    TickStrokeThicknessDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TickStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

            // The tick brush and the font brush after it default to null, the same null default
            // used for every Brush property in this constructor.
            TickBrushProperty = DependencyProperty.Register(
                TickBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TickBrushPropertyName, e.OldValue, e.NewValue)));

            FontBrushProperty = DependencyProperty.Register(
                FontBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    null,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(FontBrushPropertyName, e.OldValue, e.NewValue)));

            // The minor tick start extent reads MinorTickStartExtentDefaultValue, while its end
            // extent below is the inline 0.57 shared with the major ticks and the scale.
            MinorTickStartExtentProperty = DependencyProperty.Register(
                MinorTickStartExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    MinorTickStartExtentDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(MinorTickStartExtentPropertyName, e.OldValue, e.NewValue)));

            MinorTickEndExtentProperty = DependencyProperty.Register(
                MinorTickEndExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.57d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(MinorTickEndExtentPropertyName, e.OldValue, e.NewValue)));

            // The minor tick stroke default is computed just before the registration that uses it,
            // for the same ordering reason as the other pixel-unit defaults.
            MinorTickStrokeThicknessDefaultValue = DeviceUtils.ToPixelUnits(2d);
            MinorTickStrokeThicknessProperty = DependencyProperty.Register(
                MinorTickStrokeThicknessPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    MinorTickStrokeThicknessDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(MinorTickStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

            MinorTickBrushProperty = DependencyProperty.Register(
                MinorTickBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(MinorTickBrushPropertyName, e.OldValue, e.NewValue)));

            // MinorTickCount is registered as double, not int, so its default must be written 3d.
            // A bare 3 is a boxed int and would fail the type check in Register.
            MinorTickCountProperty = DependencyProperty.Register(
                MinorTickCountPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    3d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(MinorTickCountPropertyName, e.OldValue, e.NewValue)));

            // The scale brush and the backing fill and outline brushes default to null, consistent
            // with every Brush property here.
            ScaleBrushProperty = DependencyProperty.Register(
                ScaleBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ScaleBrushPropertyName, e.OldValue, e.NewValue)));

            BackingBrushProperty = DependencyProperty.Register(
                BackingBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingBrushPropertyName, e.OldValue, e.NewValue)));

            BackingOutlineProperty = DependencyProperty.Register(
                BackingOutlinePropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingOutlinePropertyName, e.OldValue, e.NewValue)));

            // The backing stroke default is the largest pixel-unit default here, ToPixelUnits(12d)
            // against 3, 2 and 1 for ticks and needle. It must be computed before the registration
            // below reads it.
            BackingStrokeThicknessDefaultValue = DeviceUtils.ToPixelUnits(12d);
            BackingStrokeThicknessProperty = DependencyProperty.Register(
                BackingStrokeThicknessPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    BackingStrokeThicknessDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

            // Outer and inner backing extents both take their defaults from named constants,
            // BackingOuterExtentDefaultValue and the inner one further down.
            BackingOuterExtentProperty = DependencyProperty.Register(
                BackingOuterExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    BackingOuterExtentDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingOuterExtentPropertyName, e.OldValue, e.NewValue)));

            // The backing oversweep default is the inline 3d, while the scale oversweep below
            // reads ScaleOversweepDefaultValue. The two oversweeps are separate properties and can
            // differ.
            BackingOversweepProperty = DependencyProperty.Register(
                BackingOversweepPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    3d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingOversweepPropertyName, e.OldValue, e.NewValue)));

            ScaleOversweepProperty = DependencyProperty.Register(
                ScaleOversweepPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    ScaleOversweepDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(ScaleOversweepPropertyName, e.OldValue, e.NewValue)));

            // The oversweep shape defaults to the Auto member of RadialGaugeScaleOversweepShape.
            // Its callback only spreads the usual call across several lines and passes the name
            // and both values the same way as the others.
            ScaleOversweepShapeProperty = DependencyProperty.Register(
                ScaleOversweepShapePropertyName,
                typeof(RadialGaugeScaleOversweepShape),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    RadialGaugeScaleOversweepShape.Auto,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(
                        ScaleOversweepShapePropertyName,
                        e.OldValue,
                        e.NewValue)));

            // The backing corner radius defaults to 4d, a double literal that matches its
            // typeof(double) registration.
            BackingCornerRadiusProperty = DependencyProperty.Register(
                BackingCornerRadiusPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    4d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingCornerRadiusPropertyName, e.OldValue, e.NewValue)));

            BackingInnerExtentProperty = DependencyProperty.Register(
                BackingInnerExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    BackingInnerExtentDefaultValue,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingInnerExtentPropertyName, e.OldValue, e.NewValue)));

            // The backing shape defaults to RadialGaugeBackingShape.Circular.
            BackingShapeProperty = DependencyProperty.Register(
                BackingShapePropertyName,
                typeof(RadialGaugeBackingShape),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    RadialGaugeBackingShape.Circular,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(BackingShapePropertyName, e.OldValue, e.NewValue)));

            // Ranges is a RadialGaugeRangeCollection with a null default. This follows the same
            // rule as the brush collections: a non-null default object would be one collection
            // shared by every gauge that has no local value.
            RangesProperty = DependencyProperty.Register(
                RangesPropertyName,
                typeof(RadialGaugeRangeCollection),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(RangesPropertyName, e.OldValue, e.NewValue)));

            // The radius multiplier defaults to 1.0, where the decimal point makes the literal a
            // double as the registration requires.
            RadiusMultiplierProperty = DependencyProperty.Register(
                RadiusMultiplierPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(1.0, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(RadiusMultiplierPropertyName, e.OldValue, e.NewValue)));

            // When duplicate labels occur, the default strategy is OmitLast. The value is a
            // RadialGaugeDuplicateLabelOmissionStrategy member, so it passes the type check.
            DuplicateLabelOmissionStrategyProperty = DependencyProperty.Register(
                DuplicateLabelOmissionStrategyPropertyName,
                typeof(RadialGaugeDuplicateLabelOmissionStrategy),
                typeof(XamRadialGauge),
                new PropertyMetadata(RadialGaugeDuplicateLabelOmissionStrategy.OmitLast, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(DuplicateLabelOmissionStrategyPropertyName, e.OldValue, e.NewValue)));

            // Needle dragging defaults to disabled and its constrained flag to true. The
            // highlight-needle pair below uses the same two defaults, so both needles start out
            // configured alike.
            IsNeedleDraggingEnabledProperty = DependencyProperty.Register(
                IsNeedleDraggingEnabledPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(IsNeedleDraggingEnabledPropertyName, e.OldValue, e.NewValue)));

            IsNeedleDraggingConstrainedProperty = DependencyProperty.Register(
                IsNeedleDraggingConstrainedPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(true, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(IsNeedleDraggingConstrainedPropertyName, e.OldValue, e.NewValue)));

            IsHighlightNeedleDraggingEnabledProperty = DependencyProperty.Register(
                IsHighlightNeedleDraggingEnabledPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(IsHighlightNeedleDraggingEnabledPropertyName, e.OldValue, e.NewValue)));

            IsHighlightNeedleDraggingConstrainedProperty = DependencyProperty.Register(
                IsHighlightNeedleDraggingConstrainedPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(true, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(IsHighlightNeedleDraggingConstrainedPropertyName, e.OldValue, e.NewValue)));

            // LabelFormat is a string with a null default, and its specifiers are an object[] with
            // a null default. A non-null array in the metadata would be a single array shared by
            // every gauge that has no local value.
            LabelFormatProperty = DependencyProperty.Register(
                LabelFormatPropertyName,
                typeof(string),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(LabelFormatPropertyName, e.OldValue, e.NewValue)));

            LabelFormatSpecifiersProperty = DependencyProperty.Register(
                LabelFormatSpecifiersPropertyName,
                typeof(object[]),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    null,
                    (sender, e) => ((XamRadialGauge)sender).OnPropertyChanged(LabelFormatSpecifiersPropertyName, e.OldValue, e.NewValue)));

            // Optical scaling defaults to off, with a reference size of 500.0. The size is a
            // separate property with its own callback, so changing it while scaling is off still
            // reaches OnPropertyChanged.
            OpticalScalingEnabledProperty = DependencyProperty.Register(
                OpticalScalingEnabledPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    false,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(OpticalScalingEnabledPropertyName, e.OldValue, e.NewValue)));

            OpticalScalingSizeProperty = DependencyProperty.Register(
                OpticalScalingSizePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    500.0,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(OpticalScalingSizePropertyName, e.OldValue, e.NewValue)));

            // Title and subtitle text both default to null, and each reports under its own name
            // constant.
            TitleTextProperty = DependencyProperty.Register(
                TitleTextPropertyName,
                typeof(string),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TitleTextPropertyName, e.OldValue, e.NewValue)));

            SubtitleTextProperty = DependencyProperty.Register(
                SubtitleTextPropertyName,
                typeof(string),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(SubtitleTextPropertyName, e.OldValue, e.NewValue)));

            // The title, subtitle and highlight label angles all default to 90d. Together with
            // CenterX and CenterY sharing 0.5, they start at one common angle until set
            // individually.
            TitleAngleProperty = DependencyProperty.Register(
                TitleAnglePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    90d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TitleAnglePropertyName, e.OldValue, e.NewValue)));

            SubtitleAngleProperty = DependencyProperty.Register(
                SubtitleAnglePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    90d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(SubtitleAnglePropertyName, e.OldValue, e.NewValue)));

            // The radial extents default to 0.38 for the title, 0.5 for the subtitle and 0.2 for
            // the highlight label, so the three start at different distances.
            TitleExtentProperty = DependencyProperty.Register(
                TitleExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.38d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TitleExtentPropertyName, e.OldValue, e.NewValue)));

            SubtitleExtentProperty = DependencyProperty.Register(
                SubtitleExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.5d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(SubtitleExtentPropertyName, e.OldValue, e.NewValue)));

            // The title and subtitle brushes default to null, and so does the highlight label
            // brush further down.
            TitleBrushProperty = DependencyProperty.Register(
                TitleBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TitleBrushPropertyName, e.OldValue, e.NewValue)));

            SubtitleBrushProperty = DependencyProperty.Register(
                SubtitleBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(SubtitleBrushPropertyName, e.OldValue, e.NewValue)));

            // The DisplaysValue and SnapsToNeedlePivot flags for the title and subtitle, and the
            // matching pair for the highlight label, all default to false. Each flag is a separate
            // bool property with its own notification.
            TitleDisplaysValueProperty = DependencyProperty.Register(
                TitleDisplaysValuePropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TitleDisplaysValuePropertyName, e.OldValue, e.NewValue)));

            SubtitleDisplaysValueProperty = DependencyProperty.Register(
                SubtitleDisplaysValuePropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(SubtitleDisplaysValuePropertyName, e.OldValue, e.NewValue)));

            TitleSnapsToNeedlePivotProperty = DependencyProperty.Register(
                TitleSnapsToNeedlePivotPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TitleSnapsToNeedlePivotPropertyName, e.OldValue, e.NewValue)));

            SubtitleSnapsToNeedlePivotProperty = DependencyProperty.Register(
                SubtitleSnapsToNeedlePivotPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(SubtitleSnapsToNeedlePivotPropertyName, e.OldValue, e.NewValue)));

            // The subtitle, title and highlight label each get a format string paired with an
            // object[] of specifiers, all defaulting to null. Each member of each pair raises its
            // own change callback.
            SubtitleFormatProperty = DependencyProperty.Register(
                SubtitleFormatPropertyName,
                typeof(string),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(SubtitleFormatPropertyName, e.OldValue, e.NewValue)));

            SubtitleFormatSpecifiersProperty = DependencyProperty.Register(
                SubtitleFormatSpecifiersPropertyName,
                typeof(object[]),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    null,
                    (sender, e) => ((XamRadialGauge)sender).OnPropertyChanged(SubtitleFormatSpecifiersPropertyName, e.OldValue, e.NewValue)));

            TitleFormatProperty = DependencyProperty.Register(
                TitleFormatPropertyName,
                typeof(string),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(TitleFormatPropertyName, e.OldValue, e.NewValue)));

            TitleFormatSpecifiersProperty = DependencyProperty.Register(
                TitleFormatSpecifiersPropertyName,
                typeof(object[]),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    null,
                    (sender, e) => ((XamRadialGauge)sender).OnPropertyChanged(TitleFormatSpecifiersPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelTextProperty = DependencyProperty.Register(
                HighlightLabelTextPropertyName,
                typeof(string),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightLabelTextPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelAngleProperty = DependencyProperty.Register(
                HighlightLabelAnglePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    90d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightLabelAnglePropertyName, e.OldValue, e.NewValue)));

            // The highlight label extent of 0.2 is the smallest of the three text extents
            // registered in this constructor.
            HighlightLabelExtentProperty = DependencyProperty.Register(
                HighlightLabelExtentPropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    0.2d,
                    (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightLabelExtentPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelBrushProperty = DependencyProperty.Register(
                HighlightLabelBrushPropertyName,
                typeof(Brush),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightLabelBrushPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelDisplaysValueProperty = DependencyProperty.Register(
                HighlightLabelDisplaysValuePropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightLabelDisplaysValuePropertyName, e.OldValue, e.NewValue)));

            HighlightLabelSnapsToNeedlePivotProperty = DependencyProperty.Register(
                HighlightLabelSnapsToNeedlePivotPropertyName,
                typeof(bool),
                typeof(XamRadialGauge),
                new PropertyMetadata(false, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightLabelSnapsToNeedlePivotPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelFormatProperty = DependencyProperty.Register(
                HighlightLabelFormatPropertyName,
                typeof(string),
                typeof(XamRadialGauge),
                new PropertyMetadata(null, (o, e) => ((XamRadialGauge)o).OnPropertyChanged(HighlightLabelFormatPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelFormatSpecifiersProperty = DependencyProperty.Register(
                HighlightLabelFormatSpecifiersPropertyName,
                typeof(object[]),
                typeof(XamRadialGauge),
                new PropertyMetadata(
                    null,
                    (sender, e) => ((XamRadialGauge)sender).OnPropertyChanged(HighlightLabelFormatSpecifiersPropertyName, e.OldValue, e.NewValue)));

            // Every font default for the highlight label, subtitle and title is read from
            // GetDefaultSubtitleFont(). The helper is called once per registration, fifteen times
            // in all. The defaults are captured when each Register runs, so later changes to that
            // font do not alter defaults already registered.
            HighlightLabelFontFamilyProperty = DependencyProperty.Register(
                HighlightLabelFontFamilyPropertyName,
                typeof(FontFamily),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontFamily, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(HighlightLabelFontFamilyPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelFontSizeProperty = DependencyProperty.Register(
                HighlightLabelFontSizePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontSize, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(HighlightLabelFontSizePropertyName, e.OldValue, e.NewValue)));

            HighlightLabelFontStretchProperty = DependencyProperty.Register(
                HighlightLabelFontStretchPropertyName,
                typeof(FontStretch),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontStretch, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(HighlightLabelFontStretchPropertyName, e.OldValue, e.NewValue)));

            HighlightLabelFontStyleProperty = DependencyProperty.Register(
                HighlightLabelFontStylePropertyName,
                typeof(FontStyle),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontStyle, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(HighlightLabelFontStylePropertyName, e.OldValue, e.NewValue)));

            HighlightLabelFontWeightProperty = DependencyProperty.Register(
                HighlightLabelFontWeightPropertyName,
                typeof(FontWeight),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontWeight, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(HighlightLabelFontWeightPropertyName, e.OldValue, e.NewValue)));

            // The subtitle font family, size, stretch, style and weight take their defaults from
            // the same GetDefaultSubtitleFont call as the highlight label above.
            SubtitleFontFamilyProperty = DependencyProperty.Register(
                SubtitleFontFamilyPropertyName,
                typeof(FontFamily),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontFamily, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(SubtitleFontFamilyPropertyName, e.OldValue, e.NewValue)));

            SubtitleFontSizeProperty = DependencyProperty.Register(
                SubtitleFontSizePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontSize, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(SubtitleFontSizePropertyName, e.OldValue, e.NewValue)));

            SubtitleFontStretchProperty = DependencyProperty.Register(
                SubtitleFontStretchPropertyName,
                typeof(FontStretch),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontStretch, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(SubtitleFontStretchPropertyName, e.OldValue, e.NewValue)));

            SubtitleFontStyleProperty = DependencyProperty.Register(
                SubtitleFontStylePropertyName,
                typeof(FontStyle),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontStyle, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(SubtitleFontStylePropertyName, e.OldValue, e.NewValue)));

            SubtitleFontWeightProperty = DependencyProperty.Register(
                SubtitleFontWeightPropertyName,
                typeof(FontWeight),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontWeight, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(SubtitleFontWeightPropertyName, e.OldValue, e.NewValue)));

            // The title font defaults also come from GetDefaultSubtitleFont, not from a
            // title-specific helper. The title, subtitle and highlight label therefore begin with
            // identical font family, size, stretch, style and weight.
            TitleFontFamilyProperty = DependencyProperty.Register(
                TitleFontFamilyPropertyName,
                typeof(FontFamily),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontFamily, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(TitleFontFamilyPropertyName, e.OldValue, e.NewValue)));

            TitleFontSizeProperty = DependencyProperty.Register(
                TitleFontSizePropertyName,
                typeof(double),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontSize, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(TitleFontSizePropertyName, e.OldValue, e.NewValue)));

            TitleFontStretchProperty = DependencyProperty.Register(
                TitleFontStretchPropertyName,
                typeof(FontStretch),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontStretch, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(TitleFontStretchPropertyName, e.OldValue, e.NewValue)));

            TitleFontStyleProperty = DependencyProperty.Register(
                TitleFontStylePropertyName,
                typeof(FontStyle),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontStyle, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(TitleFontStylePropertyName, e.OldValue, e.NewValue)));

            TitleFontWeightProperty = DependencyProperty.Register(
                TitleFontWeightPropertyName,
                typeof(FontWeight),
                typeof(XamRadialGauge),
                new PropertyMetadata(GetDefaultSubtitleFont().FontWeight, (s, e) => ((XamRadialGauge)s).OnPropertyChanged(TitleFontWeightPropertyName, e.OldValue, e.NewValue)));

            // ThemeManager.RegisterControl is called once for the type, as the last statement,
            // after every dependency property field above has been assigned.
            ThemeManager.RegisterControl(typeof(XamRadialGauge));
        }
        #endregion
    }
}
