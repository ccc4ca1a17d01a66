/*
 * Sets up the radial gauge's starting state and prepares label alignment. The constructor creates
 * a view, three animation frames, a range collection, an animator that runs from 0 to 1, and pools
 * of reusable text blocks and paths whose create, activate, deactivate and destroy callbacks come
 * from the view. RaiseAlignLabel builds arguments for a label-alignment handler, measures the
 * label so it is centred by default, and measures it again if the handler changes the font size,
 * keeping any offset the handler added.
 */
namespace Infragistics.Reveal.Controls.Gauges
{
	using System;
	using System.Collections.Generic;
	using System.Windows;
	using System.Windows.Controls;
	using Infragistics.Reveal;
	using Infragistics.Reveal.Controls;
	using Infragistics.Reveal.Windows;

	public partial class XamRadialGauge : Control
	{
        /// <summary>
        /// Starts as NaN, which compares unequal to every size, including another NaN size.
        /// </summary>
        private Size _lastSize = new Size(double.NaN, double.NaN);
        private Stack<TextBlock> _displayedLabels = new Stack<TextBlock>();
        private Stack<TextBlock> _displayedSubtitles = new Stack<TextBlock>();
        private Stack<TextBlock> _displayedTitles = new Stack<TextBlock>();
        private Stack<TextBlock> _displayedHighlightLabels = new Stack<TextBlock>();
        private List<System.Windows.Shapes.Path> _displayedTicks = new List<System.Windows.Shapes.Path>();
        private List<System.Windows.Shapes.Path> _displayedRanges = new List<System.Windows.Shapes.Path>();
        private List<System.Windows.Shapes.Path> _displayedMinorTicks = new List<System.Windows.Shapes.Path>();
        private double _actualMaximumValue = 100;

		public XamRadialGauge()
		{
            // The view is created and initialised before the pools, because every pool delegate
            // below is bound to a view method; reading them from a null View would throw.
            this.View = new XamRadialGaugeView(this);
            this.View.OnInit();
            this._viewport = System.Windows.Rect.Empty;
            this.PreviousFrame = new RadialGaugeFrame();
            this.NextFrame = new RadialGaugeFrame();
            this.CurrentFrame = new RadialGaugeFrame();
            this.Ranges = new RadialGaugeRangeCollection();
            this.IsDirty = true;
            // The animator runs from 0 to 1 over TransitionDuration, and each of its property
            // changes is routed to Animator_PropertyChanged.
            this.Animator = new DoubleAnimator(0, 1, this.TransitionDuration);
            this.Animator.PropertyChanged += this.Animator_PropertyChanged;

            this.DefaultStyleKey = typeof(XamRadialGauge);

            Utilities.ValidateLicense(typeof(XamRadialGauge), this);

            this.Labels = new StackPool<TextBlock>()
            {
                Activate = this.View.LabelActivate,
                Deactivate = this.View.LabelDeactivate,
                Destroy = this.View.LabelDestroy,
                Create = this.View.LabelCreate
            };

            // Titles, subtitles and highlight labels share the label activate and deactivate
            // callbacks but each has its own create and destroy.
            this.Titles = new StackPool<TextBlock>()
            {
                Activate = this.View.LabelActivate,
                Deactivate = this.View.LabelDeactivate,
                Destroy = this.View.TitleDestroy,
                Create = this.View.TitleCreate
            };

            this.Subtitles = new StackPool<TextBlock>()
            {
                Activate = this.View.LabelActivate,
                Deactivate = this.View.LabelDeactivate,
                Destroy = this.View.SubtitleDestroy,
                Create = this.View.SubtitleCreate
            };

            this.HighlightLabels = new StackPool<TextBlock>()
            {
                Activate = this.View.LabelActivate,
                Deactivate = this.View.LabelDeactivate,
                Destroy = this.View.HighlightLabelDestroy,
                Create = this.View.HighlightLabelCreate
            };

            this.Ticks = new StackPool<System.Windows.Shapes.Path>()
            {
                Activate = this.View.PathActivate,
                Deactivate = this.View.PathDeactivate,
                Destroy = this.View.PathDestroy,
                Create = this.View.PathCreate
            };

            // Minor ticks use the same path callbacks as major ticks but draw from a separate
            // pool.
            this.MinorTicks = new StackPool<System.Windows.Shapes.Path>()
            {
                Activate = this.View.PathActivate,
                Deactivate = this.View.PathDeactivate,
                Destroy = this.View.PathDestroy,
                Create = this.View.PathCreate
            };

            this.RangeShapes = new StackPool<System.Windows.Shapes.Path>()
            {
                Activate = this.View.RangePathActivate,
                Deactivate = this.View.RangePathDeactivate,
                Destroy = this.View.RangePathDestroy,
                Create = this.View.RangePathCreate
            };

            // The scaler is built from the current actual range, angles and sweep direction; the
            // actual maximum starts at 100.
            this.Scaler = new RadialGaugeScaler(this.ActualMinimumValue, this.ActualMaximumValue, this.ScaleStartAngle, this.ScaleEndAngle, this.ScaleSweepDirection);
        }

        internal AlignRadialGaugeLabelEventArgs RaiseAlignLabel(double extent, System.Windows.Media.Brush brush, FontInfo textFont, FormatRadialGaugeLabelEventArgs formatArgs, AlignRadialGaugeLabelHandler alignLabelEvent, Func<TextBlock, FontInfo, Size> getTextSize)
        {
            // The handler sees this optically scaled size, and it is also the baseline for
            // detecting whether the handler changed it.
            var originalFontSize = textFont.ScaleSize(this.OpticalScalingRatio);

            var args = new AlignRadialGaugeLabelEventArgs();
            args.StartAngle = this.Scaler.StartAngle;
            args.EndAngle = this.Scaler.EndAngle;
            args.ActualMinimumValue = this.ActualMinimumValue;
            args.ActualMaximumValue = this.ActualMaximumValue;
            args.Angle = formatArgs.Angle;
            args.Value = formatArgs.Value;
            args.Label = formatArgs.Label;
            args.Extent = extent;
            args.Brush = brush;
            args.FontSize = originalFontSize;

            var scaledFont = textFont.UpdateSize(args.FontSize);
            var size = getTextSize(new TextBlock { Text = args.Label }, scaledFont);
            args.Width = size.Width;
            args.Height = size.Height;
            // Default offsets centre the label on its anchor point, so a 40 by 12 label gets
            // offsets of -20 and -6.
            args.OffsetX = -1 * (size.Width / 2);
            args.OffsetY = -1 * (size.Height / 2);

            // The centred offsets are saved so that any shift the handler applies can be measured
            // afterwards.
            var orig_offset_x = args.OffsetX;
            var orig_offset_y = args.OffsetY;
            if (alignLabelEvent != null)
            {
                alignLabelEvent(this, args);

                // The label is remeasured only when the handler changed the font size. The new
                // size is multiplied by OpticalScalingRatio, so the handler's value is treated as
                // unscaled: with a ratio of 2, a handler setting 10 yields 20.
                if (args.FontSize != originalFontSize)
                {
                    args.FontSize *= this.OpticalScalingRatio;

                    scaledFont = scaledFont.UpdateSize(args.FontSize);

                    size = getTextSize(new TextBlock { Text = args.Label }, scaledFont);

                    args.Width = size.Width;
                    args.Height = size.Height;
                    // The label is centred again at its new width, and the handler's own shift is
                    // added back. If the handler moved OffsetX from -20 to -15 and the new width
                    // is 60, the result is -30 + 5 = -25.
                    args.OffsetX = -1 * (size.Width / 2) + (args.OffsetX - orig_offset_x);
                    args.OffsetY = -1 * (size.Height / 2) + (args.OffsetY - orig_offset_y);
                }
            }

            return args;
        }

        /// <summary>
        /// The pixel ratio starts as NaN, while the actual ratio in use starts at 1.
        /// </summary>
        private double _pixelScalingRatio = double.NaN;
        private double _actualPixelScalingRatio = 1;
        /// <summary>
        /// Highlight labels start with the default subtitle font, the same as subtitles.
        /// </summary>
        private FontInfo _HighlightLabelTextStyle = GetDefaultSubtitleFont();
        private FontInfo _SubtitleTextStyle = GetDefaultSubtitleFont();
        private FontInfo _TitleTextStyle = GetDefaultTitleFont();

        /// <summary>
        /// Highlighted values default to range colours at half opacity.
        /// </summary>
        private HighlightedValueDisplayMode _actualHighlightValueDisplayMode = HighlightedValueDisplayMode.RangeColors;
        private double _actualHighlightValueOpacity = 0.5;
    }
}
