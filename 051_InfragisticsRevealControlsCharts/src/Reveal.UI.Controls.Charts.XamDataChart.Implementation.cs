namespace Infragistics.Reveal.Controls.Charts
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Markup;
    using System.Windows.Media;
    using System.Windows.Media.Animation; 
    using Infragistics.Reveal.DataVisualization;
    using System.Linq;
    using System.Windows.Threading;
    using System.Windows.Media.Effects;
    using System.Security.Cryptography; 
    using System.Runtime.CompilerServices;

    /// <summary>
    /// Base for charts whose axes are an angle around the centre and a value out from it. Each
    /// public styling property is a dependency property whose change callback pushes the value into
    /// the RadialBaseChart engine. Engine-side changes flow back through
    /// OnImplementation_PropertyChanged.
    /// </summary>
    public abstract class XamRadialBaseChart : XamDomainChart
    {
        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ActualAngleAxisLabelForeground"/> dependency property.
        /// </summary>
        private static readonly DependencyPropertyKey ActualAngleAxisLabelForegroundPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
                "ActualAngleAxisLabelForeground",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                null);
        /// <summary>
        /// This is the public identifier for binding and lookup. Writes must go through
        /// ActualAngleAxisLabelForegroundPropertyKey.
        /// </summary>
        public static readonly DependencyProperty ActualAngleAxisLabelForegroundProperty = ActualAngleAxisLabelForegroundPropertyKey.DependencyProperty;

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ActualValueAxisLabelForeground"/> dependency property.
        /// </summary>
        private static readonly DependencyPropertyKey ActualValueAxisLabelForegroundPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
                "ActualValueAxisLabelForeground",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                null);
        /// <summary>
        /// This is the public identifier. Writes go through
        /// ActualValueAxisLabelForegroundPropertyKey, from engine notifications only.
        /// </summary>
        public static readonly DependencyProperty ActualValueAxisLabelForegroundProperty = ActualValueAxisLabelForegroundPropertyKey.DependencyProperty;

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisExtent"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisExtentProperty = DependencyPropertyUtilities.Register(
                "AngleAxisExtent",
                typeof(Double),
                typeof(XamRadialBaseChart),
                50.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // SetInnerProperty receives the chart, the new value, this setter and the
                        // property name. The same name string is what the engine reports back in
                        // OnImplementation_PropertyChanged.
                        c.Implementation.AngleAxisExtent = (Double) v;
                    }, "AngleAxisExtent"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisInverted"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisInvertedProperty = DependencyPropertyUtilities.Register(
                "AngleAxisInverted",
                typeof(Boolean),
                typeof(XamRadialBaseChart),
                false,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The cast must match the type registered above. A mismatch would throw
                        // when the callback runs.
                        c.Implementation.AngleAxisInverted = (Boolean) v;
                    }, "AngleAxisInverted"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabel"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabel",
                typeof(Object),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // Typed as object, so the engine receives whatever the consumer assigned,
                        // with no conversion here.
                        c.Implementation.AngleAxisLabel = (Object) v;
                    }, "AngleAxisLabel"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelAngle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelAngleProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelAngle",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelAngle = (Double) v;
                    }, "AngleAxisLabelAngle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelFontFamily"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelFontFamilyProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelFontFamily",
                typeof(FontFamily),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelFontFamily = (FontFamily) v;
                    }, "AngleAxisLabelFontFamily"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelFontSize"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelFontSizeProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelFontSize",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The default of 0.0 is passed through to the engine unchanged, like every
                        // other value here.
                        c.Implementation.AngleAxisLabelFontSize = (Double) v;
                    }, "AngleAxisLabelFontSize"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelFontStretch"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelFontStretchProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelFontStretch",
                typeof(FontStretch),
                typeof(XamRadialBaseChart),
                default(FontStretch),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // default(FontStretch) is the struct's zero value, and it is what the
                        // engine receives until the property is set.
                        c.Implementation.AngleAxisLabelFontStretch = (FontStretch) v;
                    }, "AngleAxisLabelFontStretch"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelFontStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelFontStyleProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelFontStyle",
                typeof(FontStyle),
                typeof(XamRadialBaseChart),
                default(FontStyle),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelFontStyle = (FontStyle) v;
                    }, "AngleAxisLabelFontStyle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelFontWeight"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelFontWeightProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelFontWeight",
                typeof(FontWeight),
                typeof(XamRadialBaseChart),
                default(FontWeight),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelFontWeight = (FontWeight) v;
                    }, "AngleAxisLabelFontWeight"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelForeground"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelForegroundProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelForeground",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelForeground = (Brush) v;
                    }, "AngleAxisLabelForeground"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelFormat"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelFormatProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelFormat",
                typeof(String),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelFormat = (String) v;
                    }, "AngleAxisLabelFormat"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelFormatSpecifiers"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelFormatSpecifiersProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelFormatSpecifiers",
                typeof(Object[]),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The array reference itself is forwarded. Changing elements in place does
                        // not raise this callback, because only assigning a new value does.
                        c.Implementation.AngleAxisLabelFormatSpecifiers = (Object[]) v;
                    }, "AngleAxisLabelFormatSpecifiers"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelHorizontalAlignment"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelHorizontalAlignmentProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelHorizontalAlignment",
                typeof(HorizontalAlignment),
                typeof(XamRadialBaseChart),
                HorizontalAlignment.Center,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The angle-axis label defaults to Center horizontally, while the
                        // value-axis label defaults to Right.
                        c.Implementation.AngleAxisLabelHorizontalAlignment = (HorizontalAlignment) v;
                    }, "AngleAxisLabelHorizontalAlignment"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelLocation"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelLocationProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelLocation",
                typeof(AngleAxisLabelLocation),
                typeof(XamRadialBaseChart),
                AngleAxisLabelLocation.Auto,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelLocation = (AngleAxisLabelLocation) v;
                    }, "AngleAxisLabelLocation"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelMargin"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelMarginProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelMargin",
                typeof(Thickness),
                typeof(XamRadialBaseChart),
                default(Thickness),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelMargin = (Thickness) v;
                    }, "AngleAxisLabelMargin"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelOpacity"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelOpacityProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelOpacity",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelOpacity = (Double) v;
                    }, "AngleAxisLabelOpacity"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelPadding"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelPaddingProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelPadding",
                typeof(Thickness),
                typeof(XamRadialBaseChart),
                default(Thickness),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelPadding = (Thickness) v;
                    }, "AngleAxisLabelPadding"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelTextDecorations"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelTextDecorationsProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelTextDecorations",
                typeof(TextDecorationCollection),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // A null collection is forwarded as null.
                        c.Implementation.AngleAxisLabelTextDecorations = (TextDecorationCollection) v;
                    }, "AngleAxisLabelTextDecorations"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelTextWrapping"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelTextWrappingProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelTextWrapping",
                typeof(TextWrapping),
                typeof(XamRadialBaseChart),
                TextWrapping.WrapWithOverflow,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // Both axes default to WrapWithOverflow.
                        c.Implementation.AngleAxisLabelTextWrapping = (TextWrapping) v;
                    }, "AngleAxisLabelTextWrapping"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelVerticalAlignment"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelVerticalAlignmentProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelVerticalAlignment",
                typeof(VerticalAlignment),
                typeof(XamRadialBaseChart),
                VerticalAlignment.Top,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The angle-axis label defaults to Top vertically, while the value-axis
                        // label defaults to Center.
                        c.Implementation.AngleAxisLabelVerticalAlignment = (VerticalAlignment) v;
                    }, "AngleAxisLabelVerticalAlignment"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisLabelVisibility"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisLabelVisibilityProperty = DependencyPropertyUtilities.Register(
                "AngleAxisLabelVisibility",
                typeof(Visibility),
                typeof(XamRadialBaseChart),
                Visibility.Visible,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisLabelVisibility = (Visibility) v;
                    }, "AngleAxisLabelVisibility"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisMajorStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisMajorStrokeProperty = DependencyPropertyUtilities.Register(
                "AngleAxisMajorStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisMajorStroke = (Brush) v;
                    }, "AngleAxisMajorStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisMajorStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisMajorStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "AngleAxisMajorStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisMajorStrokeThickness = (Double) v;
                    }, "AngleAxisMajorStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisMinorStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisMinorStrokeProperty = DependencyPropertyUtilities.Register(
                "AngleAxisMinorStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisMinorStroke = (Brush) v;
                    }, "AngleAxisMinorStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisMinorStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisMinorStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "AngleAxisMinorStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisMinorStrokeThickness = (Double) v;
                    }, "AngleAxisMinorStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisStrip"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisStripProperty = DependencyPropertyUtilities.Register(
                "AngleAxisStrip",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisStrip = (Brush) v;
                    }, "AngleAxisStrip"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisStrokeProperty = DependencyPropertyUtilities.Register(
                "AngleAxisStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisStroke = (Brush) v;
                    }, "AngleAxisStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "AngleAxisStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisStrokeThickness = (Double) v;
                    }, "AngleAxisStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTickLength"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTickLengthProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTickLength",
                typeof(Double),
                typeof(XamRadialBaseChart),
                8.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The angle axis tick length defaults to 8.0, while the value axis
                        // defaults to 0.0.
                        c.Implementation.AngleAxisTickLength = (Double) v;
                    }, "AngleAxisTickLength"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTickStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTickStrokeProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTickStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTickStroke = (Brush) v;
                    }, "AngleAxisTickStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTickStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTickStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTickStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTickStrokeThickness = (Double) v;
                    }, "AngleAxisTickStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitle",
                typeof(String),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitle = (String) v;
                    }, "AngleAxisTitle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleAlignment"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleAlignmentProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleAlignment",
                typeof(HorizontalAlignment),
                typeof(XamRadialBaseChart),
                HorizontalAlignment.Center,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleAlignment = (HorizontalAlignment) v;
                    }, "AngleAxisTitleAlignment"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleAngle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleAngleProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleAngle",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleAngle = (Double) v;
                    }, "AngleAxisTitleAngle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleFontFamily"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleFontFamilyProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleFontFamily",
                typeof(FontFamily),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleFontFamily = (FontFamily) v;
                    }, "AngleAxisTitleFontFamily"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleFontSize"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleFontSizeProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleFontSize",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleFontSize = (Double) v;
                    }, "AngleAxisTitleFontSize"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleFontStretch"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleFontStretchProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleFontStretch",
                typeof(FontStretch),
                typeof(XamRadialBaseChart),
                default(FontStretch),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleFontStretch = (FontStretch) v;
                    }, "AngleAxisTitleFontStretch"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleFontStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleFontStyleProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleFontStyle",
                typeof(FontStyle),
                typeof(XamRadialBaseChart),
                default(FontStyle),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleFontStyle = (FontStyle) v;
                    }, "AngleAxisTitleFontStyle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleFontWeight"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleFontWeightProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleFontWeight",
                typeof(FontWeight),
                typeof(XamRadialBaseChart),
                default(FontWeight),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleFontWeight = (FontWeight) v;
                    }, "AngleAxisTitleFontWeight"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleForeground"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleForegroundProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleForeground",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleForeground = (Brush) v;
                    }, "AngleAxisTitleForeground"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleMargin"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleMarginProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleMargin",
                typeof(Thickness),
                typeof(XamRadialBaseChart),
                default(Thickness),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleMargin = (Thickness) v;
                    }, "AngleAxisTitleMargin"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.AngleAxisTitleOpacity"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AngleAxisTitleOpacityProperty = DependencyPropertyUtilities.Register(
                "AngleAxisTitleOpacity",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.AngleAxisTitleOpacity = (Double) v;
                    }, "AngleAxisTitleOpacity"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisExtent"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisExtentProperty = DependencyPropertyUtilities.Register(
                "ValueAxisExtent",
                typeof(Double),
                typeof(XamRadialBaseChart),
                50.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The value axis extent defaults to 50.0, the same as the angle axis.
                        c.Implementation.ValueAxisExtent = (Double) v;
                    }, "ValueAxisExtent"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisInverted"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisInvertedProperty = DependencyPropertyUtilities.Register(
                "ValueAxisInverted",
                typeof(Boolean),
                typeof(XamRadialBaseChart),
                false,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisInverted = (Boolean) v;
                    }, "ValueAxisInverted"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabel"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabel",
                typeof(Object),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabel = (Object) v;
                    }, "ValueAxisLabel"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelAngle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelAngleProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelAngle",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelAngle = (Double) v;
                    }, "ValueAxisLabelAngle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelFontFamily"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelFontFamilyProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelFontFamily",
                typeof(FontFamily),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelFontFamily = (FontFamily) v;
                    }, "ValueAxisLabelFontFamily"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelFontSize"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelFontSizeProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelFontSize",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelFontSize = (Double) v;
                    }, "ValueAxisLabelFontSize"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelFontStretch"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelFontStretchProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelFontStretch",
                typeof(FontStretch),
                typeof(XamRadialBaseChart),
                default(FontStretch),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelFontStretch = (FontStretch) v;
                    }, "ValueAxisLabelFontStretch"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelFontStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelFontStyleProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelFontStyle",
                typeof(FontStyle),
                typeof(XamRadialBaseChart),
                default(FontStyle),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelFontStyle = (FontStyle) v;
                    }, "ValueAxisLabelFontStyle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelFontWeight"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelFontWeightProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelFontWeight",
                typeof(FontWeight),
                typeof(XamRadialBaseChart),
                default(FontWeight),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelFontWeight = (FontWeight) v;
                    }, "ValueAxisLabelFontWeight"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelForeground"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelForegroundProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelForeground",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelForeground = (Brush) v;
                    }, "ValueAxisLabelForeground"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelFormat"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelFormatProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelFormat",
                typeof(String),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelFormat = (String) v;
                    }, "ValueAxisLabelFormat"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelFormatSpecifiers"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelFormatSpecifiersProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelFormatSpecifiers",
                typeof(Object[]),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelFormatSpecifiers = (Object[]) v;
                    }, "ValueAxisLabelFormatSpecifiers"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelHorizontalAlignment"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelHorizontalAlignmentProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelHorizontalAlignment",
                typeof(HorizontalAlignment),
                typeof(XamRadialBaseChart),
                HorizontalAlignment.Right,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The default of Right differs from the angle axis's Center.
                        c.Implementation.ValueAxisLabelHorizontalAlignment = (HorizontalAlignment) v;
                    }, "ValueAxisLabelHorizontalAlignment"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelLocation"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelLocationProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelLocation",
                typeof(ValueAxisLabelLocation),
                typeof(XamRadialBaseChart),
                ValueAxisLabelLocation.Auto,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelLocation = (ValueAxisLabelLocation) v;
                    }, "ValueAxisLabelLocation"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelMargin"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelMarginProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelMargin",
                typeof(Thickness),
                typeof(XamRadialBaseChart),
                default(Thickness),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelMargin = (Thickness) v;
                    }, "ValueAxisLabelMargin"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelOpacity"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelOpacityProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelOpacity",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelOpacity = (Double) v;
                    }, "ValueAxisLabelOpacity"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelPadding"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelPaddingProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelPadding",
                typeof(Thickness),
                typeof(XamRadialBaseChart),
                default(Thickness),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelPadding = (Thickness) v;
                    }, "ValueAxisLabelPadding"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelTextDecorations"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelTextDecorationsProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelTextDecorations",
                typeof(TextDecorationCollection),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelTextDecorations = (TextDecorationCollection) v;
                    }, "ValueAxisLabelTextDecorations"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelTextWrapping"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelTextWrappingProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelTextWrapping",
                typeof(TextWrapping),
                typeof(XamRadialBaseChart),
                TextWrapping.WrapWithOverflow,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelTextWrapping = (TextWrapping) v;
                    }, "ValueAxisLabelTextWrapping"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelVerticalAlignment"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelVerticalAlignmentProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelVerticalAlignment",
                typeof(VerticalAlignment),
                typeof(XamRadialBaseChart),
                VerticalAlignment.Center,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelVerticalAlignment = (VerticalAlignment) v;
                    }, "ValueAxisLabelVerticalAlignment"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisLabelVisibility"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisLabelVisibilityProperty = DependencyPropertyUtilities.Register(
                "ValueAxisLabelVisibility",
                typeof(Visibility),
                typeof(XamRadialBaseChart),
                Visibility.Visible,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisLabelVisibility = (Visibility) v;
                    }, "ValueAxisLabelVisibility"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisMajorStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisMajorStrokeProperty = DependencyPropertyUtilities.Register(
                "ValueAxisMajorStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisMajorStroke = (Brush) v;
                    }, "ValueAxisMajorStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisMajorStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisMajorStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "ValueAxisMajorStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisMajorStrokeThickness = (Double) v;
                    }, "ValueAxisMajorStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisMinorStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisMinorStrokeProperty = DependencyPropertyUtilities.Register(
                "ValueAxisMinorStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisMinorStroke = (Brush) v;
                    }, "ValueAxisMinorStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisMinorStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisMinorStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "ValueAxisMinorStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisMinorStrokeThickness = (Double) v;
                    }, "ValueAxisMinorStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisStrip"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisStripProperty = DependencyPropertyUtilities.Register(
                "ValueAxisStrip",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisStrip = (Brush) v;
                    }, "ValueAxisStrip"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisStrokeProperty = DependencyPropertyUtilities.Register(
                "ValueAxisStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisStroke = (Brush) v;
                    }, "ValueAxisStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "ValueAxisStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisStrokeThickness = (Double) v;
                    }, "ValueAxisStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTickLength"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTickLengthProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTickLength",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The default of 0.0 differs from the angle axis's 8.0.
                        c.Implementation.ValueAxisTickLength = (Double) v;
                    }, "ValueAxisTickLength"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTickStroke"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTickStrokeProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTickStroke",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTickStroke = (Brush) v;
                    }, "ValueAxisTickStroke"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTickStrokeThickness"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTickStrokeThicknessProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTickStrokeThickness",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTickStrokeThickness = (Double) v;
                    }, "ValueAxisTickStrokeThickness"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitle",
                typeof(String),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitle = (String) v;
                    }, "ValueAxisTitle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleAlignment"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleAlignmentProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleAlignment",
                typeof(VerticalAlignment),
                typeof(XamRadialBaseChart),
                VerticalAlignment.Center,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // Unlike AngleAxisTitleAlignment, this is a VerticalAlignment, so the
                        // engine property must use the same type for the cast to succeed.
                        c.Implementation.ValueAxisTitleAlignment = (VerticalAlignment) v;
                    }, "ValueAxisTitleAlignment"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleAngle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleAngleProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleAngle",
                typeof(Double),
                typeof(XamRadialBaseChart),
                -90.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        // The value-axis title defaults to -90 degrees, while the angle-axis title
                        // defaults to 0.
                        c.Implementation.ValueAxisTitleAngle = (Double) v;
                    }, "ValueAxisTitleAngle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleFontFamily"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleFontFamilyProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleFontFamily",
                typeof(FontFamily),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleFontFamily = (FontFamily) v;
                    }, "ValueAxisTitleFontFamily"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleFontSize"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleFontSizeProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleFontSize",
                typeof(Double),
                typeof(XamRadialBaseChart),
                0.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleFontSize = (Double) v;
                    }, "ValueAxisTitleFontSize"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleFontStretch"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleFontStretchProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleFontStretch",
                typeof(FontStretch),
                typeof(XamRadialBaseChart),
                default(FontStretch),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleFontStretch = (FontStretch) v;
                    }, "ValueAxisTitleFontStretch"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleFontStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleFontStyleProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleFontStyle",
                typeof(FontStyle),
                typeof(XamRadialBaseChart),
                default(FontStyle),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleFontStyle = (FontStyle) v;
                    }, "ValueAxisTitleFontStyle"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleFontWeight"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleFontWeightProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleFontWeight",
                typeof(FontWeight),
                typeof(XamRadialBaseChart),
                default(FontWeight),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleFontWeight = (FontWeight) v;
                    }, "ValueAxisTitleFontWeight"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleForeground"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleForegroundProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleForeground",
                typeof(Brush),
                typeof(XamRadialBaseChart),
                null,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleForeground = (Brush) v;
                    }, "ValueAxisTitleForeground"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleMargin"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleMarginProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleMargin",
                typeof(Thickness),
                typeof(XamRadialBaseChart),
                default(Thickness),
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleMargin = (Thickness) v;
                    }, "ValueAxisTitleMargin"));

        /// <summary>
        /// Identifies the <see cref="XamRadialBaseChart.ValueAxisTitleOpacity"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueAxisTitleOpacityProperty = DependencyPropertyUtilities.Register(
                "ValueAxisTitleOpacity",
                typeof(Double),
                typeof(XamRadialBaseChart),
                1.0,
                (d, e) => SetInnerProperty((XamRadialBaseChart) d, e.NewValue, (c, v) =>
                    {
                        c.Implementation.ValueAxisTitleOpacity = (Double) v;
                    }, "ValueAxisTitleOpacity"));

        /// <summary>
        /// Initializes a static instance of the <see cref="XamRadialBaseChart"/> class.
        /// </summary>
        static XamRadialBaseChart()
        {
            // Points the default style key at this type, so a theme style keyed on
            // XamRadialBaseChart applies to it.
            Control.DefaultStyleKeyProperty.OverrideMetadata(
                typeof(XamRadialBaseChart),
                new FrameworkPropertyMetadata(
                    typeof(XamRadialBaseChart)));
        }

        /// <summary>
        /// Initializes a new <see cref="XamRadialBaseChart"/> instance.
        /// </summary>
        internal XamRadialBaseChart(RadialBaseChart impl)
            : base(impl)
        { 
        }

        /// <summary>
        /// Gets a brush for the angle axis label foreground.
        /// </summary>
        public Brush ActualAngleAxisLabelForeground
        {
            get { return (Brush) this.GetValue(ActualAngleAxisLabelForegroundProperty); }
            // The private setter writes through the key. This class itself updates the value by
            // calling SetValue with the key directly.
            private set { this.SetValue(ActualAngleAxisLabelForegroundPropertyKey, value); }
        }

        /// <summary>
        /// Gets a brush for the value axis label foreground.
        /// </summary>
        public Brush ActualValueAxisLabelForeground
        {
            get { return (Brush) this.GetValue(ActualValueAxisLabelForegroundProperty); }
            private set { this.SetValue(ActualValueAxisLabelForegroundPropertyKey, value); }
        }

        /// <summary>
        /// Gets or sets the amount you wish to scale the angle axis.
        /// </summary>
        /// <returns>
        /// A value to scale the angle axis.
        /// </returns>
        public double AngleAxisExtent
        {
            get { return (Double) this.GetValue(AngleAxisExtentProperty); }
            set { this.SetValue(AngleAxisExtentProperty, value); }
        }

        /// <summary>
        /// Gets or sets whether the angle axis is inverted.
        /// </summary>
        /// <returns>
        /// true if the angle axis is inverted; otherwise, false.
        /// </returns>
        public bool AngleAxisInverted
        {
            get { return (Boolean) this.GetValue(AngleAxisInvertedProperty); }
            set { this.SetValue(AngleAxisInvertedProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text for the angle axis label.
        /// </summary>
        /// <returns>
        /// The text for the angle axis label.
        /// </returns>
        public object AngleAxisLabel
        {
            get { return (Object) this.GetValue(AngleAxisLabelProperty); }
            set { this.SetValue(AngleAxisLabelProperty, value); }
        }

        /// <summary>
        /// Gets or sets the angle for the angle axis label.
        /// </summary>
        /// <returns>
        /// The angle (in degrees) for the angle axis label.
        /// </returns>
        public double AngleAxisLabelAngle
        {
            get { return (Double) this.GetValue(AngleAxisLabelAngleProperty); }
            set { this.SetValue(AngleAxisLabelAngleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font family for the angle axis label.
        /// </summary>
        /// <returns>
        /// The font family for the angle axis label.
        /// </returns>
        public FontFamily AngleAxisLabelFontFamily
        {
            get { return (FontFamily) this.GetValue(AngleAxisLabelFontFamilyProperty); }
            set { this.SetValue(AngleAxisLabelFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font size for the angle axis label.
        /// </summary>
        /// <returns>
        /// The font size for the angle axis label.
        /// </returns>
        public double AngleAxisLabelFontSize
        {
            get { return (Double) this.GetValue(AngleAxisLabelFontSizeProperty); }
            set { this.SetValue(AngleAxisLabelFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font stretch for the angle axis label.
        /// </summary>
        /// <returns>
        /// The font stretch for the angle axis label.
        /// </returns>
        public FontStretch AngleAxisLabelFontStretch
        {
            get { return (FontStretch) this.GetValue(AngleAxisLabelFontStretchProperty); }
            set { this.SetValue(AngleAxisLabelFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font style for the angle axis label.
        /// </summary>
        /// <returns>
        /// The font style for the angle axis label.
        /// </returns>
        public FontStyle AngleAxisLabelFontStyle
        {
            get { return (FontStyle) this.GetValue(AngleAxisLabelFontStyleProperty); }
            set { this.SetValue(AngleAxisLabelFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight for the angle axis label.
        /// </summary>
        /// <returns>
        /// The font weight for the angle axis label.
        /// </returns>
        public FontWeight AngleAxisLabelFontWeight
        {
            get { return (FontWeight) this.GetValue(AngleAxisLabelFontWeightProperty); }
            set { this.SetValue(AngleAxisLabelFontWeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush for the angle axis label’s foreground.
        /// </summary>
        /// <returns>
        /// The brush for the angle axis label’s foreground.
        /// </returns>
        public Brush AngleAxisLabelForeground
        {
            get { return (Brush) this.GetValue(AngleAxisLabelForegroundProperty); }
            set { this.SetValue(AngleAxisLabelForegroundProperty, value); }
        }

        /// <summary>
        /// Gets or sets the format string that is used to format the angle axis label values.
        /// </summary>
        /// <returns>
        /// The format string that is used to format the angle axis label values.
        /// </returns>
        public string AngleAxisLabelFormat
        {
            get { return (String) this.GetValue(AngleAxisLabelFormatProperty); }
            set { this.SetValue(AngleAxisLabelFormatProperty, value); }
        }

        /// <summary>
        /// Gets or sets objects that specify how to format the angle axis label values.
        /// </summary>
        /// <returns>
        /// Items that specify how to format the angle axis label values. They are of type <see cref="T:Infragistics.UI.Controls.FormatSpecifier"/> .
        /// </returns>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        public object[] AngleAxisLabelFormatSpecifiers
        {
            get { return (Object[]) this.GetValue(AngleAxisLabelFormatSpecifiersProperty); }
            set { this.SetValue(AngleAxisLabelFormatSpecifiersProperty, value); }
        }

        /// <summary>
        /// Gets or sets the horizontal alignment for the angle axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.HorizontalAlignment that specifies the horizontal alignment.
        /// </returns>
        public HorizontalAlignment AngleAxisLabelHorizontalAlignment
        {
            get { return (HorizontalAlignment) this.GetValue(AngleAxisLabelHorizontalAlignmentProperty); }
            set { this.SetValue(AngleAxisLabelHorizontalAlignmentProperty, value); }
        }

        /// <summary>
        /// Gets or sets the location of the angle axis label.
        /// </summary>
        /// <returns>
        /// An AngleAxisLabelLocation that specifies the label's location.
        /// </returns>
        public AngleAxisLabelLocation AngleAxisLabelLocation
        {
            get { return (AngleAxisLabelLocation) this.GetValue(AngleAxisLabelLocationProperty); }
            set { this.SetValue(AngleAxisLabelLocationProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin for the angle axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.Thickness that specifies the margin width.
        /// </returns>
        public Thickness AngleAxisLabelMargin
        {
            get { return (Thickness) this.GetValue(AngleAxisLabelMarginProperty); }
            set { this.SetValue(AngleAxisLabelMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the opacity for the angle axis label.
        /// </summary>
        /// <returns>
        /// A Double that represents the opacity for the angle axis label.
        /// </returns>
        public double AngleAxisLabelOpacity
        {
            get { return (Double) this.GetValue(AngleAxisLabelOpacityProperty); }
            set { this.SetValue(AngleAxisLabelOpacityProperty, value); }
        }

        /// <summary>
        /// Gets or sets the padding for the angle axis label.
        /// </summary>
        /// <returns>
        /// The padding for the angle axis label.
        /// </returns>
        public Thickness AngleAxisLabelPadding
        {
            get { return (Thickness) this.GetValue(AngleAxisLabelPaddingProperty); }
            set { this.SetValue(AngleAxisLabelPaddingProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text decorations on the angle axis labels.
        /// </summary>
        public TextDecorationCollection AngleAxisLabelTextDecorations
        {
            get { return (TextDecorationCollection) this.GetValue(AngleAxisLabelTextDecorationsProperty); }
            set { this.SetValue(AngleAxisLabelTextDecorationsProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text wrapping for the angle axis label.
        /// </summary>
        public TextWrapping AngleAxisLabelTextWrapping
        {
            get { return (TextWrapping) this.GetValue(AngleAxisLabelTextWrappingProperty); }
            set { this.SetValue(AngleAxisLabelTextWrappingProperty, value); }
        }

        /// <summary>
        /// Gets or sets the vertical alignment for the angle axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.VerticalAlignment that specifies the vertical alignment.
        /// </returns>
        public VerticalAlignment AngleAxisLabelVerticalAlignment
        {
            get { return (VerticalAlignment) this.GetValue(AngleAxisLabelVerticalAlignmentProperty); }
            set { this.SetValue(AngleAxisLabelVerticalAlignmentProperty, value); }
        }

        /// <summary>
        /// Gets or sets the visibility for the angle axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.Visibility enumeration value that controls whether the angle axis label is visible.
        /// </returns>
        public Visibility AngleAxisLabelVisibility
        {
            get { return (Visibility) this.GetValue(AngleAxisLabelVisibilityProperty); }
            set { this.SetValue(AngleAxisLabelVisibilityProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the major tick marks for the angle axis.
        /// </summary>
        /// <returns>
        /// The brush that is used to draw the major tick marks for the angle axis.
        /// </returns>
        public Brush AngleAxisMajorStroke
        {
            get { return (Brush) this.GetValue(AngleAxisMajorStrokeProperty); }
            set { this.SetValue(AngleAxisMajorStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the angle axis's major tick marks stroke.
        /// </summary>
        /// <returns>
        /// The width of the angle axis's major tick marks stroke.
        /// </returns>
        public double AngleAxisMajorStrokeThickness
        {
            get { return (Double) this.GetValue(AngleAxisMajorStrokeThicknessProperty); }
            set { this.SetValue(AngleAxisMajorStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the minor tick marks for the angle axis.
        /// </summary>
        /// <returns>
        /// The brush that is used to draw the minor tick marks for the angle axis.
        /// </returns>
        public Brush AngleAxisMinorStroke
        {
            get { return (Brush) this.GetValue(AngleAxisMinorStrokeProperty); }
            set { this.SetValue(AngleAxisMinorStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the angle axis's minor tick marks stroke.
        /// </summary>
        /// <returns>
        /// The width of the angle axis's minor tick marks stroke.
        /// </returns>
        public double AngleAxisMinorStrokeThickness
        {
            get { return (Double) this.GetValue(AngleAxisMinorStrokeThicknessProperty); }
            set { this.SetValue(AngleAxisMinorStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the strip for angle axis.
        /// </summary>
        /// <returns>
        /// A brush used to draw the strip for the angle axis.
        /// </returns>
        public Brush AngleAxisStrip
        {
            get { return (Brush) this.GetValue(AngleAxisStripProperty); }
            set { this.SetValue(AngleAxisStripProperty, value); }
        }

        /// <summary>
        /// Gets or sets the stroke brush of the angle axis.
        /// </summary>
        /// <returns>
        /// The stroke brush of the angle axis.
        /// </returns>
        public Brush AngleAxisStroke
        {
            get { return (Brush) this.GetValue(AngleAxisStrokeProperty); }
            set { this.SetValue(AngleAxisStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the axis for the angle axis.
        /// </summary>
        /// <returns>
        /// The width of the axis for the angle axis.
        /// </returns>
        public double AngleAxisStrokeThickness
        {
            get { return (Double) this.GetValue(AngleAxisStrokeThicknessProperty); }
            set { this.SetValue(AngleAxisStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the angle axis tick length.
        /// </summary>
        /// <returns>
        /// The angle axis tick length.
        /// </returns>
        public double AngleAxisTickLength
        {
            get { return (Double) this.GetValue(AngleAxisTickLengthProperty); }
            set { this.SetValue(AngleAxisTickLengthProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the ticks for the angle axis.
        /// </summary>
        /// <returns>
        /// The brush that is used to draw the ticks for the axis.
        /// </returns>
        public Brush AngleAxisTickStroke
        {
            get { return (Brush) this.GetValue(AngleAxisTickStrokeProperty); }
            set { this.SetValue(AngleAxisTickStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the angle axis's ticks stroke.
        /// </summary>
        /// <returns>
        /// The width of the angle axis's ticks stroke.
        /// </returns>
        public double AngleAxisTickStrokeThickness
        {
            get { return (Double) this.GetValue(AngleAxisTickStrokeThicknessProperty); }
            set { this.SetValue(AngleAxisTickStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text for the title of the angle axis.
        /// </summary>
        /// <returns>
        /// The text value for the angle axis title.
        /// </returns>
        public string AngleAxisTitle
        {
            get { return (String) this.GetValue(AngleAxisTitleProperty); }
            set { this.SetValue(AngleAxisTitleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the horizontal alignment of the angle axis title.
        /// </summary>
        /// <returns>
        /// The alignment of the angle axis title.
        /// </returns>
        public HorizontalAlignment AngleAxisTitleAlignment
        {
            get { return (HorizontalAlignment) this.GetValue(AngleAxisTitleAlignmentProperty); }
            set { this.SetValue(AngleAxisTitleAlignmentProperty, value); }
        }

        /// <summary>
        /// Gets or sets the angle value for the angle axis title.
        /// </summary>
        /// <returns>
        /// The angle value, in degrees, for the angle axis title.
        /// </returns>
        public double AngleAxisTitleAngle
        {
            get { return (Double) this.GetValue(AngleAxisTitleAngleProperty); }
            set { this.SetValue(AngleAxisTitleAngleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font family for the angle axis title.
        /// </summary>
        /// <returns>
        /// The font family for the angle axis title.
        /// </returns>
        public FontFamily AngleAxisTitleFontFamily
        {
            get { return (FontFamily) this.GetValue(AngleAxisTitleFontFamilyProperty); }
            set { this.SetValue(AngleAxisTitleFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the size for the angle axis title.
        /// </summary>
        /// <returns>
        /// The size for the angle axis title.
        /// </returns>
        public double AngleAxisTitleFontSize
        {
            get { return (Double) this.GetValue(AngleAxisTitleFontSizeProperty); }
            set { this.SetValue(AngleAxisTitleFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font stretch for the angle axis title.
        /// </summary>
        /// <returns>
        /// The font stretch for the angle axis title.
        /// </returns>
        public FontStretch AngleAxisTitleFontStretch
        {
            get { return (FontStretch) this.GetValue(AngleAxisTitleFontStretchProperty); }
            set { this.SetValue(AngleAxisTitleFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font style for the angle axis title.
        /// </summary>
        /// <returns>
        /// The font style for the angle axis title.
        /// </returns>
        public FontStyle AngleAxisTitleFontStyle
        {
            get { return (FontStyle) this.GetValue(AngleAxisTitleFontStyleProperty); }
            set { this.SetValue(AngleAxisTitleFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight of the angle axis title.
        /// </summary>
        /// <returns>
        /// The font weight of the angle axis title.
        /// </returns>
        public FontWeight AngleAxisTitleFontWeight
        {
            get { return (FontWeight) this.GetValue(AngleAxisTitleFontWeightProperty); }
            set { this.SetValue(AngleAxisTitleFontWeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush for the angle axis title’s foreground.
        /// </summary>
        /// <returns>
        /// The brush for the angle axis title’s foreground.
        /// </returns>
        public Brush AngleAxisTitleForeground
        {
            get { return (Brush) this.GetValue(AngleAxisTitleForegroundProperty); }
            set { this.SetValue(AngleAxisTitleForegroundProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin around the angle axis title.
        /// </summary>
        /// <returns>
        /// The margin around the angle axis title.
        /// </returns>
        public Thickness AngleAxisTitleMargin
        {
            get { return (Thickness) this.GetValue(AngleAxisTitleMarginProperty); }
            set { this.SetValue(AngleAxisTitleMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the opacity for the angle axis title.
        /// </summary>
        /// <returns>
        /// The opacity for the angle axis title.
        /// </returns>
        public double AngleAxisTitleOpacity
        {
            get { return (Double) this.GetValue(AngleAxisTitleOpacityProperty); }
            set { this.SetValue(AngleAxisTitleOpacityProperty, value); }
        }

        /// <summary>
        /// The stored engine reference is cast to RadialBaseChart. This holds because the only
        /// constructor takes a RadialBaseChart.
        /// </summary>
        internal RadialBaseChart Implementation
        {
            get { return (RadialBaseChart) this._implementation; }
        }

        /// <summary>
        /// Gets or sets the amount you wish to scale the value axis.
        /// </summary>
        /// <returns>
        /// A value to scale the value axis.
        /// </returns>
        public double ValueAxisExtent
        {
            get { return (Double) this.GetValue(ValueAxisExtentProperty); }
            set { this.SetValue(ValueAxisExtentProperty, value); }
        }

        /// <summary>
        /// Gets or sets whether the value axis is inverted.
        /// </summary>
        /// <returns>
        /// true if the value axis is inverted; otherwise, false.
        /// </returns>
        public bool ValueAxisInverted
        {
            get { return (Boolean) this.GetValue(ValueAxisInvertedProperty); }
            set { this.SetValue(ValueAxisInvertedProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text for the value axis label.
        /// </summary>
        /// <returns>
        /// The text for the value axis label.
        /// </returns>
        public object ValueAxisLabel
        {
            get { return (Object) this.GetValue(ValueAxisLabelProperty); }
            set { this.SetValue(ValueAxisLabelProperty, value); }
        }

        /// <summary>
        /// Gets or sets the angle for the value axis label.
        /// </summary>
        /// <returns>
        /// The angle (in degrees) for the value axis label.
        /// </returns>
        public double ValueAxisLabelAngle
        {
            get { return (Double) this.GetValue(ValueAxisLabelAngleProperty); }
            set { this.SetValue(ValueAxisLabelAngleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font family for the value axis label.
        /// </summary>
        /// <returns>
        /// The font family for the value axis label.
        /// </returns>
        public FontFamily ValueAxisLabelFontFamily
        {
            get { return (FontFamily) this.GetValue(ValueAxisLabelFontFamilyProperty); }
            set { this.SetValue(ValueAxisLabelFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font size for the value axis label.
        /// </summary>
        /// <returns>
        /// The font size for the value axis label.
        /// </returns>
        public double ValueAxisLabelFontSize
        {
            get { return (Double) this.GetValue(ValueAxisLabelFontSizeProperty); }
            set { this.SetValue(ValueAxisLabelFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font stretch for the value axis label.
        /// </summary>
        /// <returns>
        /// The font stretch for the value axis label.
        /// </returns>
        public FontStretch ValueAxisLabelFontStretch
        {
            get { return (FontStretch) this.GetValue(ValueAxisLabelFontStretchProperty); }
            set { this.SetValue(ValueAxisLabelFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font style for the value axis label.
        /// </summary>
        /// <returns>
        /// The font style for the value axis label.
        /// </returns>
        public FontStyle ValueAxisLabelFontStyle
        {
            get { return (FontStyle) this.GetValue(ValueAxisLabelFontStyleProperty); }
            set { this.SetValue(ValueAxisLabelFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight for the value axis label.
        /// </summary>
        /// <returns>
        /// The font weight for the value axis label.
        /// </returns>
        public FontWeight ValueAxisLabelFontWeight
        {
            get { return (FontWeight) this.GetValue(ValueAxisLabelFontWeightProperty); }
            set { this.SetValue(ValueAxisLabelFontWeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush for the value axis label’s foreground.
        /// </summary>
        /// <returns>
        /// The brush for the value axis label’s foreground.
        /// </returns>
        public Brush ValueAxisLabelForeground
        {
            get { return (Brush) this.GetValue(ValueAxisLabelForegroundProperty); }
            set { this.SetValue(ValueAxisLabelForegroundProperty, value); }
        }

        /// <summary>
        /// Gets or sets the format string that is used to format the value axis label values.
        /// </summary>
        /// <returns>
        /// The format string that is used to format the value axis label values.
        /// </returns>
        public string ValueAxisLabelFormat
        {
            get { return (String) this.GetValue(ValueAxisLabelFormatProperty); }
            set { this.SetValue(ValueAxisLabelFormatProperty, value); }
        }

        /// <summary>
        /// Gets or sets objects that specify how to format the value axis label values.
        /// </summary>
        /// <returns>
        /// Items that specify how to format the value axis label values. They are of type <see cref="T:Infragistics.UI.Controls.FormatSpecifier"/> .
        /// </returns>
        [JsonAPITreatAsCollection("FormatSpecifier")]
        public object[] ValueAxisLabelFormatSpecifiers
        {
            get { return (Object[]) this.GetValue(ValueAxisLabelFormatSpecifiersProperty); }
            set { this.SetValue(ValueAxisLabelFormatSpecifiersProperty, value); }
        }

        /// <summary>
        /// Gets or sets the horizontal alignment for the value axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.HorizontalAlignment that specifies the horizontal alignment.
        /// </returns>
        public HorizontalAlignment ValueAxisLabelHorizontalAlignment
        {
            get { return (HorizontalAlignment) this.GetValue(ValueAxisLabelHorizontalAlignmentProperty); }
            set { this.SetValue(ValueAxisLabelHorizontalAlignmentProperty, value); }
        }

        /// <summary>
        /// Gets or sets the location for the value axis label.
        /// </summary>
        /// <returns>
        /// A ValueAxisLabelLocation that specifies the label's location.
        /// </returns>
        public ValueAxisLabelLocation ValueAxisLabelLocation
        {
            get { return (ValueAxisLabelLocation) this.GetValue(ValueAxisLabelLocationProperty); }
            set { this.SetValue(ValueAxisLabelLocationProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin for the value axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.Thickness that specifies the margin width.
        /// </returns>
        public Thickness ValueAxisLabelMargin
        {
            get { return (Thickness) this.GetValue(ValueAxisLabelMarginProperty); }
            set { this.SetValue(ValueAxisLabelMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the opacity for the value axis label.
        /// </summary>
        /// <returns>
        /// A Double that represents the opacity for the value axis label.
        /// </returns>
        public double ValueAxisLabelOpacity
        {
            get { return (Double) this.GetValue(ValueAxisLabelOpacityProperty); }
            set { this.SetValue(ValueAxisLabelOpacityProperty, value); }
        }

        /// <summary>
        /// Gets or sets the padding for the value axis label.
        /// </summary>
        /// <returns>
        /// The padding for the value axis label.
        /// </returns>
        public Thickness ValueAxisLabelPadding
        {
            get { return (Thickness) this.GetValue(ValueAxisLabelPaddingProperty); }
            set { this.SetValue(ValueAxisLabelPaddingProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text decorations on the value axis labels.
        /// </summary>
        public TextDecorationCollection ValueAxisLabelTextDecorations
        {
            get { return (TextDecorationCollection) this.GetValue(ValueAxisLabelTextDecorationsProperty); }
            set { this.SetValue(ValueAxisLabelTextDecorationsProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text wrapping for the value axis label.
        /// </summary>
        public TextWrapping ValueAxisLabelTextWrapping
        {
            get { return (TextWrapping) this.GetValue(ValueAxisLabelTextWrappingProperty); }
            set { this.SetValue(ValueAxisLabelTextWrappingProperty, value); }
        }

        /// <summary>
        /// Gets or sets the vertical alignment for the value axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.VerticalAlignment that specifies the vertical alignment.
        /// </returns>
        public VerticalAlignment ValueAxisLabelVerticalAlignment
        {
            get { return (VerticalAlignment) this.GetValue(ValueAxisLabelVerticalAlignmentProperty); }
            set { this.SetValue(ValueAxisLabelVerticalAlignmentProperty, value); }
        }

        /// <summary>
        /// Gets or sets the visibility for the value axis label.
        /// </summary>
        /// <returns>
        /// A System.Windows.Visibility enumeration value that controls whether the value axis label is visible.
        /// </returns>
        public Visibility ValueAxisLabelVisibility
        {
            get { return (Visibility) this.GetValue(ValueAxisLabelVisibilityProperty); }
            set { this.SetValue(ValueAxisLabelVisibilityProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the major tick marks for the value axis.
        /// </summary>
        /// <returns>
        /// The brush that is used to draw the major tick marks for the value axis.
        /// </returns>
        public Brush ValueAxisMajorStroke
        {
            get { return (Brush) this.GetValue(ValueAxisMajorStrokeProperty); }
            set { this.SetValue(ValueAxisMajorStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the value axis's major tick marks stroke.
        /// </summary>
        /// <returns>
        /// The width of the value axis's major tick marks stroke.
        /// </returns>
        public double ValueAxisMajorStrokeThickness
        {
            get { return (Double) this.GetValue(ValueAxisMajorStrokeThicknessProperty); }
            set { this.SetValue(ValueAxisMajorStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the minor tick marks for the value axis.
        /// </summary>
        /// <returns>
        /// The brush that is used to draw the minor tick marks for the value axis.
        /// </returns>
        public Brush ValueAxisMinorStroke
        {
            get { return (Brush) this.GetValue(ValueAxisMinorStrokeProperty); }
            set { this.SetValue(ValueAxisMinorStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the value axis's minor tick marks stroke.
        /// </summary>
        /// <returns>
        /// The width of the value axis's minor tick marks stroke.
        /// </returns>
        public double ValueAxisMinorStrokeThickness
        {
            get { return (Double) this.GetValue(ValueAxisMinorStrokeThicknessProperty); }
            set { this.SetValue(ValueAxisMinorStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the strip for value axis.
        /// </summary>
        /// <returns>
        /// A brush used to draw the strip for the value axis.
        /// </returns>
        public Brush ValueAxisStrip
        {
            get { return (Brush) this.GetValue(ValueAxisStripProperty); }
            set { this.SetValue(ValueAxisStripProperty, value); }
        }

        /// <summary>
        /// Gets or sets the stroke brush of the value axis.
        /// </summary>
        /// <returns>
        /// The stroke brush of the value axis.
        /// </returns>
        public Brush ValueAxisStroke
        {
            get { return (Brush) this.GetValue(ValueAxisStrokeProperty); }
            set { this.SetValue(ValueAxisStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the value axis for the value axis.
        /// </summary>
        /// <returns>
        /// The width of the value axis for the value axis.
        /// </returns>
        public double ValueAxisStrokeThickness
        {
            get { return (Double) this.GetValue(ValueAxisStrokeThicknessProperty); }
            set { this.SetValue(ValueAxisStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the value axis tick length.
        /// </summary>
        /// <returns>
        /// The value axis tick length.
        /// </returns>
        public double ValueAxisTickLength
        {
            get { return (Double) this.GetValue(ValueAxisTickLengthProperty); }
            set { this.SetValue(ValueAxisTickLengthProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush that is used to draw the ticks for the value axis.
        /// </summary>
        /// <returns>
        /// The brush that is used to draw the ticks for the value axis.
        /// </returns>
        public Brush ValueAxisTickStroke
        {
            get { return (Brush) this.GetValue(ValueAxisTickStrokeProperty); }
            set { this.SetValue(ValueAxisTickStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the width of the value axis's ticks stroke.
        /// </summary>
        /// <returns>
        /// The width of the value axis's ticks stroke.
        /// </returns>
        public double ValueAxisTickStrokeThickness
        {
            get { return (Double) this.GetValue(ValueAxisTickStrokeThicknessProperty); }
            set { this.SetValue(ValueAxisTickStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text for the title of the value axis.
        /// </summary>
        /// <returns>
        /// The text value for the value axis title.
        /// </returns>
        public string ValueAxisTitle
        {
            get { return (String) this.GetValue(ValueAxisTitleProperty); }
            set { this.SetValue(ValueAxisTitleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the vertical alignment of the value axis title.
        /// </summary>
        /// <returns>
        /// The alignment of the value axis title.
        /// </returns>
        public VerticalAlignment ValueAxisTitleAlignment
        {
            get { return (VerticalAlignment) this.GetValue(ValueAxisTitleAlignmentProperty); }
            set { this.SetValue(ValueAxisTitleAlignmentProperty, value); }
        }

        /// <summary>
        /// Gets or sets the angle value for the value axis title.
        /// </summary>
        /// <returns>
        /// The angle value, in degrees, for the value axis title.
        /// </returns>
        public double ValueAxisTitleAngle
        {
            get { return (Double) this.GetValue(ValueAxisTitleAngleProperty); }
            set { this.SetValue(ValueAxisTitleAngleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font family for the value axis title.
        /// </summary>
        /// <returns>
        /// The font family for the value axis title.
        /// </returns>
        public FontFamily ValueAxisTitleFontFamily
        {
            get { return (FontFamily) this.GetValue(ValueAxisTitleFontFamilyProperty); }
            set { this.SetValue(ValueAxisTitleFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the size for the value axis title.
        /// </summary>
        /// <returns>
        /// The size for the value axis title.
        /// </returns>
        public double ValueAxisTitleFontSize
        {
            get { return (Double) this.GetValue(ValueAxisTitleFontSizeProperty); }
            set { this.SetValue(ValueAxisTitleFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font stretch for the value axis title.
        /// </summary>
        /// <returns>
        /// The font stretch for the value axis title.
        /// </returns>
        public FontStretch ValueAxisTitleFontStretch
        {
            get { return (FontStretch) this.GetValue(ValueAxisTitleFontStretchProperty); }
            set { this.SetValue(ValueAxisTitleFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font style for the value axis title.
        /// </summary>
        /// <returns>
        /// The font style for the value axis title.
        /// </returns>
        public FontStyle ValueAxisTitleFontStyle
        {
            get { return (FontStyle) this.GetValue(ValueAxisTitleFontStyleProperty); }
            set { this.SetValue(ValueAxisTitleFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight of the value axis title.
        /// </summary>
        /// <returns>
        /// The font weight of the value axis title.
        /// </returns>
        public FontWeight ValueAxisTitleFontWeight
        {
            get { return (FontWeight) this.GetValue(ValueAxisTitleFontWeightProperty); }
            set { this.SetValue(ValueAxisTitleFontWeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the brush for the value axis title’s foreground.
        /// </summary>
        /// <returns>
        /// The brush for the value axis title’s foreground.
        /// </returns>
        public Brush ValueAxisTitleForeground
        {
            get { return (Brush) this.GetValue(ValueAxisTitleForegroundProperty); }
            set { this.SetValue(ValueAxisTitleForegroundProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin around the value axis title.
        /// </summary>
        /// <returns>
        /// The margin around the value axis title.
        /// </returns>
        public Thickness ValueAxisTitleMargin
        {
            get { return (Thickness) this.GetValue(ValueAxisTitleMarginProperty); }
            set { this.SetValue(ValueAxisTitleMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the opacity for the value axis title.
        /// </summary>
        /// <returns>
        /// The opacity for the value axis title.
        /// </returns>
        public double ValueAxisTitleOpacity
        {
            get { return (Double) this.GetValue(ValueAxisTitleOpacityProperty); }
            set { this.SetValue(ValueAxisTitleOpacityProperty, value); }
        }

        /// <summary>
        /// Returns a scaled angle value that is computed from an unscaled value.
        /// </summary>
        /// <param name="unscaledValue">The unscaled angle value.</param>
        /// <returns>
        /// A scaled angle value.
        /// </returns>
        public double GetScaledAngle(double unscaledValue)
        {
            // All four conversion methods delegate straight to the engine, so their results depend
            // on the engine's current axis state.
            return this.Implementation.GetScaledAngle(unscaledValue);
        }

        /// <summary>
        /// Returns a scaled value that is computed from an unscaled value.
        /// </summary>
        /// <param name="unscaledValue">The unscaled value.</param>
        /// <returns>
        /// A Double that represents a scaled value.
        /// </returns>
        public double GetScaledValue(double unscaledValue)
        {
            return this.Implementation.GetScaledValue(unscaledValue);
        }

        /// <summary>
        /// Returns an unscaled angle value that is computed from a scaled value.
        /// </summary>
        public double GetUnscaledAngle(double scaledValue)
        {
            // This is the inverse of GetScaledAngle, computed by the engine.
            return this.Implementation.GetUnscaledAngle(scaledValue);
        }

        /// <summary>
        /// Returns an unscaled value that is computed from a scaled value.
        /// </summary>
        public double GetUnscaledValue(double scaledValue)
        {
            // This is the inverse of GetScaledValue, computed by the engine.
            return this.Implementation.GetUnscaledValue(scaledValue);
        }

        /// <summary>
        /// Copies values from the chart engine back into this control's dependency properties. A
        /// null or empty name means "everything may have changed", so every mirrored property is
        /// refreshed. Otherwise only the named one is refreshed. A name that matches no case is
        /// left to the base class.
        /// </summary>
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name is the blanket-refresh signal. Both are treated the same way,
            // so the engine may pass either.
            if (string.IsNullOrEmpty(propertyName))
            {
                // The read-only Actual* properties can only be written through their
                // DependencyPropertyKey, so SetValue with the key is used here instead of
                // SetCurrentValue.
                this.SetValue(ActualAngleAxisLabelForegroundPropertyKey, this.Implementation.ActualAngleAxisLabelForeground);
                // This is the same key-based write as above. Without the key, the write would fail
                // because the public property identifier is read-only.
                this.SetValue(ActualValueAxisLabelForegroundPropertyKey, this.Implementation.ActualValueAxisLabelForeground);
                // SetCurrentValue changes the effective value without replacing the value source.
                // A binding, style or local value set by the consumer therefore stays in place
                // while the engine's value is shown. Using SetValue here would overwrite a
                // binding.
                this.SetCurrentValue(AngleAxisExtentProperty, this.Implementation.AngleAxisExtent);
                // The order of the writes in this block does not matter to the control. Each write
                // reads one engine property and sets one matching dependency property.
                this.SetCurrentValue(AngleAxisInvertedProperty, this.Implementation.AngleAxisInverted);
                this.SetCurrentValue(AngleAxisLabelProperty, this.Implementation.AngleAxisLabel);
                this.SetCurrentValue(AngleAxisLabelAngleProperty, this.Implementation.AngleAxisLabelAngle);
                this.SetCurrentValue(AngleAxisLabelFontFamilyProperty, this.Implementation.AngleAxisLabelFontFamily);
                this.SetCurrentValue(AngleAxisLabelFontSizeProperty, this.Implementation.AngleAxisLabelFontSize);
                this.SetCurrentValue(AngleAxisLabelFontStretchProperty, this.Implementation.AngleAxisLabelFontStretch);
                this.SetCurrentValue(AngleAxisLabelFontStyleProperty, this.Implementation.AngleAxisLabelFontStyle);
                this.SetCurrentValue(AngleAxisLabelFontWeightProperty, this.Implementation.AngleAxisLabelFontWeight);
                this.SetCurrentValue(AngleAxisLabelForegroundProperty, this.Implementation.AngleAxisLabelForeground);
                this.SetCurrentValue(AngleAxisLabelFormatProperty, this.Implementation.AngleAxisLabelFormat);
                this.SetCurrentValue(AngleAxisLabelFormatSpecifiersProperty, this.Implementation.AngleAxisLabelFormatSpecifiers);
                this.SetCurrentValue(AngleAxisLabelHorizontalAlignmentProperty, this.Implementation.AngleAxisLabelHorizontalAlignment);
                this.SetCurrentValue(AngleAxisLabelLocationProperty, this.Implementation.AngleAxisLabelLocation);
                this.SetCurrentValue(AngleAxisLabelMarginProperty, this.Implementation.AngleAxisLabelMargin);
                this.SetCurrentValue(AngleAxisLabelOpacityProperty, this.Implementation.AngleAxisLabelOpacity);
                this.SetCurrentValue(AngleAxisLabelPaddingProperty, this.Implementation.AngleAxisLabelPadding);
                this.SetCurrentValue(AngleAxisLabelTextDecorationsProperty, this.Implementation.AngleAxisLabelTextDecorations);
                this.SetCurrentValue(AngleAxisLabelTextWrappingProperty, this.Implementation.AngleAxisLabelTextWrapping);
                this.SetCurrentValue(AngleAxisLabelVerticalAlignmentProperty, this.Implementation.AngleAxisLabelVerticalAlignment);
                this.SetCurrentValue(AngleAxisLabelVisibilityProperty, this.Implementation.AngleAxisLabelVisibility);
                this.SetCurrentValue(AngleAxisMajorStrokeProperty, this.Implementation.AngleAxisMajorStroke);
                this.SetCurrentValue(AngleAxisMajorStrokeThicknessProperty, this.Implementation.AngleAxisMajorStrokeThickness);
                this.SetCurrentValue(AngleAxisMinorStrokeProperty, this.Implementation.AngleAxisMinorStroke);
                this.SetCurrentValue(AngleAxisMinorStrokeThicknessProperty, this.Implementation.AngleAxisMinorStrokeThickness);
                this.SetCurrentValue(AngleAxisStripProperty, this.Implementation.AngleAxisStrip);
                this.SetCurrentValue(AngleAxisStrokeProperty, this.Implementation.AngleAxisStroke);
                this.SetCurrentValue(AngleAxisStrokeThicknessProperty, this.Implementation.AngleAxisStrokeThickness);
                this.SetCurrentValue(AngleAxisTickLengthProperty, this.Implementation.AngleAxisTickLength);
                this.SetCurrentValue(AngleAxisTickStrokeProperty, this.Implementation.AngleAxisTickStroke);
                this.SetCurrentValue(AngleAxisTickStrokeThicknessProperty, this.Implementation.AngleAxisTickStrokeThickness);
                this.SetCurrentValue(AngleAxisTitleProperty, this.Implementation.AngleAxisTitle);
                this.SetCurrentValue(AngleAxisTitleAlignmentProperty, this.Implementation.AngleAxisTitleAlignment);
                this.SetCurrentValue(AngleAxisTitleAngleProperty, this.Implementation.AngleAxisTitleAngle);
                this.SetCurrentValue(AngleAxisTitleFontFamilyProperty, this.Implementation.AngleAxisTitleFontFamily);
                this.SetCurrentValue(AngleAxisTitleFontSizeProperty, this.Implementation.AngleAxisTitleFontSize);
                this.SetCurrentValue(AngleAxisTitleFontStretchProperty, this.Implementation.AngleAxisTitleFontStretch);
                this.SetCurrentValue(AngleAxisTitleFontStyleProperty, this.Implementation.AngleAxisTitleFontStyle);
                this.SetCurrentValue(AngleAxisTitleFontWeightProperty, this.Implementation.AngleAxisTitleFontWeight);
                this.SetCurrentValue(AngleAxisTitleForegroundProperty, this.Implementation.AngleAxisTitleForeground);
                this.SetCurrentValue(AngleAxisTitleMarginProperty, this.Implementation.AngleAxisTitleMargin);
                this.SetCurrentValue(AngleAxisTitleOpacityProperty, this.Implementation.AngleAxisTitleOpacity);
                // The value-axis half of the blanket refresh mirrors the angle-axis half
                // one-for-one. When a property is added to one axis, add it to both lists here and
                // to the switch below.
                this.SetCurrentValue(ValueAxisExtentProperty, this.Implementation.ValueAxisExtent);
                this.SetCurrentValue(ValueAxisInvertedProperty, this.Implementation.ValueAxisInverted);
                this.SetCurrentValue(ValueAxisLabelProperty, this.Implementation.ValueAxisLabel);
                this.SetCurrentValue(ValueAxisLabelAngleProperty, this.Implementation.ValueAxisLabelAngle);
                this.SetCurrentValue(ValueAxisLabelFontFamilyProperty, this.Implementation.ValueAxisLabelFontFamily);
                this.SetCurrentValue(ValueAxisLabelFontSizeProperty, this.Implementation.ValueAxisLabelFontSize);
                this.SetCurrentValue(ValueAxisLabelFontStretchProperty, this.Implementation.ValueAxisLabelFontStretch);
                this.SetCurrentValue(ValueAxisLabelFontStyleProperty, this.Implementation.ValueAxisLabelFontStyle);
                this.SetCurrentValue(ValueAxisLabelFontWeightProperty, this.Implementation.ValueAxisLabelFontWeight);
                this.SetCurrentValue(ValueAxisLabelForegroundProperty, this.Implementation.ValueAxisLabelForeground);
                this.SetCurrentValue(ValueAxisLabelFormatProperty, this.Implementation.ValueAxisLabelFormat);
                this.SetCurrentValue(ValueAxisLabelFormatSpecifiersProperty, this.Implementation.ValueAxisLabelFormatSpecifiers);
                this.SetCurrentValue(ValueAxisLabelHorizontalAlignmentProperty, this.Implementation.ValueAxisLabelHorizontalAlignment);
                this.SetCurrentValue(ValueAxisLabelLocationProperty, this.Implementation.ValueAxisLabelLocation);
                this.SetCurrentValue(ValueAxisLabelMarginProperty, this.Implementation.ValueAxisLabelMargin);
                this.SetCurrentValue(ValueAxisLabelOpacityProperty, this.Implementation.ValueAxisLabelOpacity);
                this.SetCurrentValue(ValueAxisLabelPaddingProperty, this.Implementation.ValueAxisLabelPadding);
                this.SetCurrentValue(ValueAxisLabelTextDecorationsProperty, this.Implementation.ValueAxisLabelTextDecorations);
                this.SetCurrentValue(ValueAxisLabelTextWrappingProperty, this.Implementation.ValueAxisLabelTextWrapping);
                this.SetCurrentValue(ValueAxisLabelVerticalAlignmentProperty, this.Implementation.ValueAxisLabelVerticalAlignment);
                this.SetCurrentValue(ValueAxisLabelVisibilityProperty, this.Implementation.ValueAxisLabelVisibility);
                this.SetCurrentValue(ValueAxisMajorStrokeProperty, this.Implementation.ValueAxisMajorStroke);
                this.SetCurrentValue(ValueAxisMajorStrokeThicknessProperty, this.Implementation.ValueAxisMajorStrokeThickness);
                this.SetCurrentValue(ValueAxisMinorStrokeProperty, this.Implementation.ValueAxisMinorStroke);
                this.SetCurrentValue(ValueAxisMinorStrokeThicknessProperty, this.Implementation.ValueAxisMinorStrokeThickness);
                this.SetCurrentValue(ValueAxisStripProperty, this.Implementation.ValueAxisStrip);
                this.SetCurrentValue(ValueAxisStrokeProperty, this.Implementation.ValueAxisStroke);
                this.SetCurrentValue(ValueAxisStrokeThicknessProperty, this.Implementation.ValueAxisStrokeThickness);
                this.SetCurrentValue(ValueAxisTickLengthProperty, this.Implementation.ValueAxisTickLength);
                this.SetCurrentValue(ValueAxisTickStrokeProperty, this.Implementation.ValueAxisTickStroke);
                this.SetCurrentValue(ValueAxisTickStrokeThicknessProperty, this.Implementation.ValueAxisTickStrokeThickness);
                this.SetCurrentValue(ValueAxisTitleProperty, this.Implementation.ValueAxisTitle);
                this.SetCurrentValue(ValueAxisTitleAlignmentProperty, this.Implementation.ValueAxisTitleAlignment);
                this.SetCurrentValue(ValueAxisTitleAngleProperty, this.Implementation.ValueAxisTitleAngle);
                this.SetCurrentValue(ValueAxisTitleFontFamilyProperty, this.Implementation.ValueAxisTitleFontFamily);
                this.SetCurrentValue(ValueAxisTitleFontSizeProperty, this.Implementation.ValueAxisTitleFontSize);
                this.SetCurrentValue(ValueAxisTitleFontStretchProperty, this.Implementation.ValueAxisTitleFontStretch);
                this.SetCurrentValue(ValueAxisTitleFontStyleProperty, this.Implementation.ValueAxisTitleFontStyle);
                this.SetCurrentValue(ValueAxisTitleFontWeightProperty, this.Implementation.ValueAxisTitleFontWeight);
                this.SetCurrentValue(ValueAxisTitleForegroundProperty, this.Implementation.ValueAxisTitleForeground);
                this.SetCurrentValue(ValueAxisTitleMarginProperty, this.Implementation.ValueAxisTitleMargin);
                this.SetCurrentValue(ValueAxisTitleOpacityProperty, this.Implementation.ValueAxisTitleOpacity);
            }
            else
            {
                // The case labels must match the names the engine raises, which are the same
                // strings passed to SetInnerProperty at registration. A renamed property whose
                // string is not updated here is silently never mirrored back.
                switch (propertyName)
                {
                    // This is the read-only mirror, so it is written through the key as in the
                    // blanket refresh.
                    case "ActualAngleAxisLabelForeground":
                        this.SetValue(ActualAngleAxisLabelForegroundPropertyKey, this.Implementation.ActualAngleAxisLabelForeground);
                        break;

                    case "ActualValueAxisLabelForeground":
                        this.SetValue(ActualValueAxisLabelForegroundPropertyKey, this.Implementation.ActualValueAxisLabelForeground);
                        break;

                    // From here on each case mirrors a single engine property with
                    // SetCurrentValue, for the same binding-preserving reason as in the blanket
                    // refresh.
                    case "AngleAxisExtent":
                        this.SetCurrentValue(AngleAxisExtentProperty, this.Implementation.AngleAxisExtent);
                        break;

                    case "AngleAxisInverted":
                        this.SetCurrentValue(AngleAxisInvertedProperty, this.Implementation.AngleAxisInverted);
                        break;

                    case "AngleAxisLabel":
                        this.SetCurrentValue(AngleAxisLabelProperty, this.Implementation.AngleAxisLabel);
                        break;

                    case "AngleAxisLabelAngle":
                        this.SetCurrentValue(AngleAxisLabelAngleProperty, this.Implementation.AngleAxisLabelAngle);
                        break;

                    case "AngleAxisLabelFontFamily":
                        this.SetCurrentValue(AngleAxisLabelFontFamilyProperty, this.Implementation.AngleAxisLabelFontFamily);
                        break;

                    case "AngleAxisLabelFontSize":
                        this.SetCurrentValue(AngleAxisLabelFontSizeProperty, this.Implementation.AngleAxisLabelFontSize);
                        break;

                    case "AngleAxisLabelFontStretch":
                        this.SetCurrentValue(AngleAxisLabelFontStretchProperty, this.Implementation.AngleAxisLabelFontStretch);
                        break;

                    case "AngleAxisLabelFontStyle":
                        this.SetCurrentValue(AngleAxisLabelFontStyleProperty, this.Implementation.AngleAxisLabelFontStyle);
                        break;

                    case "AngleAxisLabelFontWeight":
                        this.SetCurrentValue(AngleAxisLabelFontWeightProperty, this.Implementation.AngleAxisLabelFontWeight);
                        break;

                    case "AngleAxisLabelForeground":
                        this.SetCurrentValue(AngleAxisLabelForegroundProperty, this.Implementation.AngleAxisLabelForeground);
                        break;

                    case "AngleAxisLabelFormat":
                        this.SetCurrentValue(AngleAxisLabelFormatProperty, this.Implementation.AngleAxisLabelFormat);
                        break;

                    case "AngleAxisLabelFormatSpecifiers":
                        this.SetCurrentValue(AngleAxisLabelFormatSpecifiersProperty, this.Implementation.AngleAxisLabelFormatSpecifiers);
                        break;

                    case "AngleAxisLabelHorizontalAlignment":
                        this.SetCurrentValue(AngleAxisLabelHorizontalAlignmentProperty, this.Implementation.AngleAxisLabelHorizontalAlignment);
                        break;

                    case "AngleAxisLabelLocation":
                        this.SetCurrentValue(AngleAxisLabelLocationProperty, this.Implementation.AngleAxisLabelLocation);
                        break;

                    case "AngleAxisLabelMargin":
                        this.SetCurrentValue(AngleAxisLabelMarginProperty, this.Implementation.AngleAxisLabelMargin);
                        break;

                    case "AngleAxisLabelOpacity":
                        this.SetCurrentValue(AngleAxisLabelOpacityProperty, this.Implementation.AngleAxisLabelOpacity);
                        break;

                    case "AngleAxisLabelPadding":
                        this.SetCurrentValue(AngleAxisLabelPaddingProperty, this.Implementation.AngleAxisLabelPadding);
                        break;

                    case "AngleAxisLabelTextDecorations":
                        this.SetCurrentValue(AngleAxisLabelTextDecorationsProperty, this.Implementation.AngleAxisLabelTextDecorations);
                        break;

                    case "AngleAxisLabelTextWrapping":
                        this.SetCurrentValue(AngleAxisLabelTextWrappingProperty, this.Implementation.AngleAxisLabelTextWrapping);
                        break;

                    case "AngleAxisLabelVerticalAlignment":
                        this.SetCurrentValue(AngleAxisLabelVerticalAlignmentProperty, this.Implementation.AngleAxisLabelVerticalAlignment);
                        break;

                    case "AngleAxisLabelVisibility":
                        this.SetCurrentValue(AngleAxisLabelVisibilityProperty, this.Implementation.AngleAxisLabelVisibility);
                        break;

                    case "AngleAxisMajorStroke":
                        this.SetCurrentValue(AngleAxisMajorStrokeProperty, this.Implementation.AngleAxisMajorStroke);
                        break;

                    case "AngleAxisMajorStrokeThickness":
                        this.SetCurrentValue(AngleAxisMajorStrokeThicknessProperty, this.Implementation.AngleAxisMajorStrokeThickness);
                        break;

                    case "AngleAxisMinorStroke":
                        this.SetCurrentValue(AngleAxisMinorStrokeProperty, this.Implementation.AngleAxisMinorStroke);
                        break;

                    case "AngleAxisMinorStrokeThickness":
                        this.SetCurrentValue(AngleAxisMinorStrokeThicknessProperty, this.Implementation.AngleAxisMinorStrokeThickness);
                        break;

                    case "AngleAxisStrip":
                        this.SetCurrentValue(AngleAxisStripProperty, this.Implementation.AngleAxisStrip);
                        break;

                    case "AngleAxisStroke":
                        this.SetCurrentValue(AngleAxisStrokeProperty, this.Implementation.AngleAxisStroke);
                        break;

                    case "AngleAxisStrokeThickness":
                        this.SetCurrentValue(AngleAxisStrokeThicknessProperty, this.Implementation.AngleAxisStrokeThickness);
                        break;

                    case "AngleAxisTickLength":
                        this.SetCurrentValue(AngleAxisTickLengthProperty, this.Implementation.AngleAxisTickLength);
                        break;

                    case "AngleAxisTickStroke":
                        this.SetCurrentValue(AngleAxisTickStrokeProperty, this.Implementation.AngleAxisTickStroke);
                        break;

                    case "AngleAxisTickStrokeThickness":
                        this.SetCurrentValue(AngleAxisTickStrokeThicknessProperty, this.Implementation.AngleAxisTickStrokeThickness);
                        break;

                    case "AngleAxisTitle":
                        this.SetCurrentValue(AngleAxisTitleProperty, this.Implementation.AngleAxisTitle);
                        break;

                    case "AngleAxisTitleAlignment":
                        this.SetCurrentValue(AngleAxisTitleAlignmentProperty, this.Implementation.AngleAxisTitleAlignment);
                        break;

                    case "AngleAxisTitleAngle":
                        this.SetCurrentValue(AngleAxisTitleAngleProperty, this.Implementation.AngleAxisTitleAngle);
                        break;

                    case "AngleAxisTitleFontFamily":
                        this.SetCurrentValue(AngleAxisTitleFontFamilyProperty, this.Implementation.AngleAxisTitleFontFamily);
                        break;

                    case "AngleAxisTitleFontSize":
                        this.SetCurrentValue(AngleAxisTitleFontSizeProperty, this.Implementation.AngleAxisTitleFontSize);
                        break;

                    case "AngleAxisTitleFontStretch":
                        this.SetCurrentValue(AngleAxisTitleFontStretchProperty, this.Implementation.AngleAxisTitleFontStretch);
                        break;

                    case "AngleAxisTitleFontStyle":
                        this.SetCurrentValue(AngleAxisTitleFontStyleProperty, this.Implementation.AngleAxisTitleFontStyle);
                        break;

                    case "AngleAxisTitleFontWeight":
                        this.SetCurrentValue(AngleAxisTitleFontWeightProperty, this.Implementation.AngleAxisTitleFontWeight);
                        break;

                    case "AngleAxisTitleForeground":
                        this.SetCurrentValue(AngleAxisTitleForegroundProperty, this.Implementation.AngleAxisTitleForeground);
                        break;

                    case "AngleAxisTitleMargin":
                        this.SetCurrentValue(AngleAxisTitleMarginProperty, this.Implementation.AngleAxisTitleMargin);
                        break;

                    case "AngleAxisTitleOpacity":
                        this.SetCurrentValue(AngleAxisTitleOpacityProperty, this.Implementation.AngleAxisTitleOpacity);
                        break;

                    case "ValueAxisExtent":
                        this.SetCurrentValue(ValueAxisExtentProperty, this.Implementation.ValueAxisExtent);
                        break;

                    case "ValueAxisInverted":
                        this.SetCurrentValue(ValueAxisInvertedProperty, this.Implementation.ValueAxisInverted);
                        break;

                    case "ValueAxisLabel":
                        this.SetCurrentValue(ValueAxisLabelProperty, this.Implementation.ValueAxisLabel);
                        break;

                    case "ValueAxisLabelAngle":
                        this.SetCurrentValue(ValueAxisLabelAngleProperty, this.Implementation.ValueAxisLabelAngle);
                        break;

                    case "ValueAxisLabelFontFamily":
                        this.SetCurrentValue(ValueAxisLabelFontFamilyProperty, this.Implementation.ValueAxisLabelFontFamily);
                        break;

                    case "ValueAxisLabelFontSize":
                        this.SetCurrentValue(ValueAxisLabelFontSizeProperty, this.Implementation.ValueAxisLabelFontSize);
                        break;

                    case "ValueAxisLabelFontStretch":
                        this.SetCurrentValue(ValueAxisLabelFontStretchProperty, this.Implementation.ValueAxisLabelFontStretch);
                        break;

                    case "ValueAxisLabelFontStyle":
                        this.SetCurrentValue(ValueAxisLabelFontStyleProperty, this.Implementation.ValueAxisLabelFontStyle);
                        break;

                    case "ValueAxisLabelFontWeight":
                        this.SetCurrentValue(ValueAxisLabelFontWeightProperty, this.Implementation.ValueAxisLabelFontWeight);
                        break;

                    case "ValueAxisLabelForeground":
                        this.SetCurrentValue(ValueAxisLabelForegroundProperty, this.Implementation.ValueAxisLabelForeground);
                        break;

                    case "ValueAxisLabelFormat":
                        this.SetCurrentValue(ValueAxisLabelFormatProperty, this.Implementation.ValueAxisLabelFormat);
                        break;

                    case "ValueAxisLabelFormatSpecifiers":
                        this.SetCurrentValue(ValueAxisLabelFormatSpecifiersProperty, this.Implementation.ValueAxisLabelFormatSpecifiers);
                        break;

                    case "ValueAxisLabelHorizontalAlignment":
                        this.SetCurrentValue(ValueAxisLabelHorizontalAlignmentProperty, this.Implementation.ValueAxisLabelHorizontalAlignment);
                        break;

                    case "ValueAxisLabelLocation":
                        this.SetCurrentValue(ValueAxisLabelLocationProperty, this.Implementation.ValueAxisLabelLocation);
                        break;

                    case "ValueAxisLabelMargin":
                        this.SetCurrentValue(ValueAxisLabelMarginProperty, this.Implementation.ValueAxisLabelMargin);
                        break;

                    case "ValueAxisLabelOpacity":
                        this.SetCurrentValue(ValueAxisLabelOpacityProperty, this.Implementation.ValueAxisLabelOpacity);
                        break;

                    case "ValueAxisLabelPadding":
                        this.SetCurrentValue(ValueAxisLabelPaddingProperty, this.Implementation.ValueAxisLabelPadding);
                        break;

                    case "ValueAxisLabelTextDecorations":
                        this.SetCurrentValue(ValueAxisLabelTextDecorationsProperty, this.Implementation.ValueAxisLabelTextDecorations);
                        break;

                    case "ValueAxisLabelTextWrapping":
                        this.SetCurrentValue(ValueAxisLabelTextWrappingProperty, this.Implementation.ValueAxisLabelTextWrapping);
                        break;

                    case "ValueAxisLabelVerticalAlignment":
                        this.SetCurrentValue(ValueAxisLabelVerticalAlignmentProperty, this.Implementation.ValueAxisLabelVerticalAlignment);
                        break;

                    case "ValueAxisLabelVisibility":
                        this.SetCurrentValue(ValueAxisLabelVisibilityProperty, this.Implementation.ValueAxisLabelVisibility);
                        break;

                    case "ValueAxisMajorStroke":
                        this.SetCurrentValue(ValueAxisMajorStrokeProperty, this.Implementation.ValueAxisMajorStroke);
                        break;

                    case "ValueAxisMajorStrokeThickness":
                        this.SetCurrentValue(ValueAxisMajorStrokeThicknessProperty, this.Implementation.ValueAxisMajorStrokeThickness);
                        break;

                    case "ValueAxisMinorStroke":
                        this.SetCurrentValue(ValueAxisMinorStrokeProperty, this.Implementation.ValueAxisMinorStroke);
                        break;

                    case "ValueAxisMinorStrokeThickness":
                        this.SetCurrentValue(ValueAxisMinorStrokeThicknessProperty, this.Implementation.ValueAxisMinorStrokeThickness);
                        break;

                    case "ValueAxisStrip":
                        this.SetCurrentValue(ValueAxisStripProperty, this.Implementation.ValueAxisStrip);
                        break;

                    case "ValueAxisStroke":
                        this.SetCurrentValue(ValueAxisStrokeProperty, this.Implementation.ValueAxisStroke);
                        break;

                    case "ValueAxisStrokeThickness":
                        this.SetCurrentValue(ValueAxisStrokeThicknessProperty, this.Implementation.ValueAxisStrokeThickness);
                        break;

                    case "ValueAxisTickLength":
                        this.SetCurrentValue(ValueAxisTickLengthProperty, this.Implementation.ValueAxisTickLength);
                        break;

                    case "ValueAxisTickStroke":
                        this.SetCurrentValue(ValueAxisTickStrokeProperty, this.Implementation.ValueAxisTickStroke);
                        break;

                    case "ValueAxisTickStrokeThickness":
                        this.SetCurrentValue(ValueAxisTickStrokeThicknessProperty, this.Implementation.ValueAxisTickStrokeThickness);
                        break;

                    case "ValueAxisTitle":
                        this.SetCurrentValue(ValueAxisTitleProperty, this.Implementation.ValueAxisTitle);
                        break;

                    case "ValueAxisTitleAlignment":
                        this.SetCurrentValue(ValueAxisTitleAlignmentProperty, this.Implementation.ValueAxisTitleAlignment);
                        break;

                    case "ValueAxisTitleAngle":
                        this.SetCurrentValue(ValueAxisTitleAngleProperty, this.Implementation.ValueAxisTitleAngle);
                        break;

                    case "ValueAxisTitleFontFamily":
                        this.SetCurrentValue(ValueAxisTitleFontFamilyProperty, this.Implementation.ValueAxisTitleFontFamily);
                        break;

                    case "ValueAxisTitleFontSize":
                        this.SetCurrentValue(ValueAxisTitleFontSizeProperty, this.Implementation.ValueAxisTitleFontSize);
                        break;

                    case "ValueAxisTitleFontStretch":
                        this.SetCurrentValue(ValueAxisTitleFontStretchProperty, this.Implementation.ValueAxisTitleFontStretch);
                        break;

                    case "ValueAxisTitleFontStyle":
                        this.SetCurrentValue(ValueAxisTitleFontStyleProperty, this.Implementation.ValueAxisTitleFontStyle);
                        break;

                    case "ValueAxisTitleFontWeight":
                        this.SetCurrentValue(ValueAxisTitleFontWeightProperty, this.Implementation.ValueAxisTitleFontWeight);
                        break;

                    case "ValueAxisTitleForeground":
                        this.SetCurrentValue(ValueAxisTitleForegroundProperty, this.Implementation.ValueAxisTitleForeground);
                        break;

                    case "ValueAxisTitleMargin":
                        this.SetCurrentValue(ValueAxisTitleMarginProperty, this.Implementation.ValueAxisTitleMargin);
                        break;

                    case "ValueAxisTitleOpacity":
                        this.SetCurrentValue(ValueAxisTitleOpacityProperty, this.Implementation.ValueAxisTitleOpacity);
                        break;
                }
            }

            // The base class is called after this class has mirrored its own properties. It then
            // handles the properties it declares, including the blanket refresh for its own set.
            base.OnImplementation_PropertyChanged(propertyName);

            //This calls OnPropertyChanged, which we need to do for the Blend property change notifications.
            switch (propertyName)
            {
                // Only names declared by this class raise OnPropertyChanged here. A null or empty
                // name matches no case, so a blanket refresh raises no per-property notification
                // from this class.
                case "ActualAngleAxisLabelForeground":
                case "ActualValueAxisLabelForeground":
                case "AngleAxisExtent":
                case "AngleAxisInverted":
                case "AngleAxisLabel":
                case "AngleAxisLabelAngle":
                case "AngleAxisLabelFontFamily":
                case "AngleAxisLabelFontSize":
                case "AngleAxisLabelFontStretch":
                case "AngleAxisLabelFontStyle":
                case "AngleAxisLabelFontWeight":
                case "AngleAxisLabelForeground":
                case "AngleAxisLabelFormat":
                case "AngleAxisLabelFormatSpecifiers":
                case "AngleAxisLabelHorizontalAlignment":
                case "AngleAxisLabelLocation":
                case "AngleAxisLabelMargin":
                case "AngleAxisLabelOpacity":
                case "AngleAxisLabelPadding":
                case "AngleAxisLabelTextDecorations":
                case "AngleAxisLabelTextWrapping":
                case "AngleAxisLabelVerticalAlignment":
                case "AngleAxisLabelVisibility":
                case "AngleAxisMajorStroke":
                case "AngleAxisMajorStrokeThickness":
                case "AngleAxisMinorStroke":
                case "AngleAxisMinorStrokeThickness":
                case "AngleAxisStrip":
                case "AngleAxisStroke":
                case "AngleAxisStrokeThickness":
                case "AngleAxisTickLength":
                case "AngleAxisTickStroke":
                case "AngleAxisTickStrokeThickness":
                case "AngleAxisTitle":
                case "AngleAxisTitleAlignment":
                case "AngleAxisTitleAngle":
                case "AngleAxisTitleFontFamily":
                case "AngleAxisTitleFontSize":
                case "AngleAxisTitleFontStretch":
                case "AngleAxisTitleFontStyle":
                case "AngleAxisTitleFontWeight":
                case "AngleAxisTitleForeground":
                case "AngleAxisTitleMargin":
                case "AngleAxisTitleOpacity":
                case "ValueAxisExtent":
                case "ValueAxisInverted":
                case "ValueAxisLabel":
                case "ValueAxisLabelAngle":
                case "ValueAxisLabelFontFamily":
                case "ValueAxisLabelFontSize":
                case "ValueAxisLabelFontStretch":
                case "ValueAxisLabelFontStyle":
                case "ValueAxisLabelFontWeight":
                case "ValueAxisLabelForeground":
                case "ValueAxisLabelFormat":
                case "ValueAxisLabelFormatSpecifiers":
                case "ValueAxisLabelHorizontalAlignment":
                case "ValueAxisLabelLocation":
                case "ValueAxisLabelMargin":
                case "ValueAxisLabelOpacity":
                case "ValueAxisLabelPadding":
                case "ValueAxisLabelTextDecorations":
                case "ValueAxisLabelTextWrapping":
                case "ValueAxisLabelVerticalAlignment":
                case "ValueAxisLabelVisibility":
                case "ValueAxisMajorStroke":
                case "ValueAxisMajorStrokeThickness":
                case "ValueAxisMinorStroke":
                case "ValueAxisMinorStrokeThickness":
                case "ValueAxisStrip":
                case "ValueAxisStroke":
                case "ValueAxisStrokeThickness":
                case "ValueAxisTickLength":
                case "ValueAxisTickStroke":
                case "ValueAxisTickStrokeThickness":
                case "ValueAxisTitle":
                case "ValueAxisTitleAlignment":
                case "ValueAxisTitleAngle":
                case "ValueAxisTitleFontFamily":
                case "ValueAxisTitleFontSize":
                case "ValueAxisTitleFontStretch":
                case "ValueAxisTitleFontStyle":
                case "ValueAxisTitleFontWeight":
                case "ValueAxisTitleForeground":
                case "ValueAxisTitleMargin":
                case "ValueAxisTitleOpacity":
                    // This raises a notification with the same name the engine reported. The name
                    // therefore has to be the public CLR property name for listeners to match it.
                    this.OnPropertyChanged(propertyName);
                    break;
            }
        }
    }
}
