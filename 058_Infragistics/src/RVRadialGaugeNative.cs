/*
 * Hosts an Infragistics XamRadialGauge inside a CPViewBase and lets callers configure it through
 * pass-through properties and setter methods. Colors cross this boundary as ints and are turned
 * into SolidColorBrush instances through NativeColorUtility. The constructor creates the gauge,
 * turns off value animation, adds it as a subview and routes every label the gauge formats through
 * the optional FormatLabel block. SizeChanged then keeps the gauge filling the whole view.
 */
using System;
using System.Windows;
using System.Windows.Media;            
using Infragistics.Reveal.Controls.Gauges;
using Infragistics.Reveal;
using System.Windows.Controls;

namespace Infragistics
{	
	public class RVRadialGaugeNative : CPViewBase {
	    /// <summary>
	    /// Created in the constructor and never replaced, so every property and method below reads
	    /// and writes this one gauge directly.
	    /// </summary>
	    private XamRadialGauge _gauge;
        /// <summary>
        /// Optional label formatter called from GetFormattedNumber; while it is null the gauge's
        /// own label text is kept unchanged.
        /// </summary>
        private StringForObjectBlock _formattingBlock;

        public double CenterY 
        {
            get { return this._gauge.CenterY; }
            set { this._gauge.CenterY = value; }
        }
        public StringForObjectBlock FormatLabel
        {
            get { return this._formattingBlock; }
            set { this._formattingBlock = value; }
        }
        public double GaugeHeight 
        {
            get { return this._gauge.Height; }
            set { this._gauge.Height = value; }
        }
        public double GaugeWidth 
        {
            get { return this._gauge.Width; }
            set { this._gauge.Width = value; }
        }
        public double LabelExtent 
        {
            get { return this._gauge.LabelExtent; }
            set { this._gauge.LabelExtent = value; }
        }
        public double LabelInterval 
        {
            get { return this._gauge.LabelInterval; }
            set { this._gauge.LabelInterval = value; }
        }
        public double Interval 
        {
            get { return this._gauge.Interval; }
            set { this._gauge.Interval = value; }
        }
        public double MaximumValue 
        {
            get { return this._gauge.MaximumValue; }
            set { this._gauge.MaximumValue = value; }
        }
        public double MinimumValue
        {
            get { return this._gauge.MinimumValue; }
            set { this._gauge.MinimumValue = value; }
        }
        /// <summary>
        /// Exposes the minor tick color as an int. The getter casts the gauge brush to
        /// SolidColorBrush, so it only works while that brush is a non-null SolidColorBrush. The
        /// setter and SetMinorTickBrush always assign one, building a new brush on each call.
        /// </summary>
        public int MinorTickBrush
        {
            get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)this._gauge.MinorTickBrush).Color); }
            set { this._gauge.MinorTickBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); }
        }
        public double MinorTickStrokeThickness 
        {
            get { return this._gauge.MinorTickStrokeThickness; }
            set { this._gauge.MinorTickStrokeThickness = value; }
        }
        public double NeedleEndExtent 
        {
            get { return this._gauge.NeedleEndExtent; }
            set { this._gauge.NeedleEndExtent = value; }
        }
        public double NeedleEndWidthRatio 
        {
            get { return this._gauge.NeedleEndWidthRatio; }
            set { this._gauge.NeedleEndWidthRatio = value; }
        }
        public double NeedleStartExtent 
        {
            get { return this._gauge.NeedleStartExtent; }
            set { this._gauge.NeedleStartExtent = value; }
        }
        public double NeedleStartWidthRatio 
        {
            get { return this._gauge.NeedleStartWidthRatio; }
            set { this._gauge.NeedleStartWidthRatio = value; }
        }
        public double RadiusMultiplier 
        {
            get { return this._gauge.RadiusMultiplier; }
            set { this._gauge.RadiusMultiplier = value; }
        }
        /// <summary>
        /// Same int-to-brush conversion as MinorTickBrush. SetStyling also writes ScaleBrush, so
        /// whichever of the two runs last decides the scale color.
        /// </summary>
        public int ScaleBrush
        {
            get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)_gauge.ScaleBrush).Color); }
            set { this._gauge.ScaleBrush  = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); }
        }
        public double ScaleEndAngle 
        {
            get { return this._gauge.ScaleEndAngle; }
            set { this._gauge.ScaleEndAngle = value; }
        }
        public double ScaleEndExtent 
        {
            get { return this._gauge.ScaleEndExtent; }
            set { this._gauge.ScaleEndExtent = value; }
        }
        public double ScaleStartExtent 
        {
            get { return this._gauge.ScaleStartExtent; }
            set { this._gauge.ScaleStartExtent = value; }
        }
        public double TickEndExtent 
        {
            get { return this._gauge.TickEndExtent; }
            set { this._gauge.TickEndExtent = value; }
        }
        public double MinorTickEndExtent 
        {
            get { return this._gauge.MinorTickEndExtent; }
            set { this._gauge.MinorTickEndExtent = value; }
        }
        public double MinorTickStartExtent 
        {
            get { return this._gauge.MinorTickStartExtent; }
            set { this._gauge.MinorTickStartExtent = value; }
        }
        public double ScaleOversweep 
        {
            get { return this._gauge.ScaleOversweep; }
            set { this._gauge.ScaleOversweep = value; }
        }
        public double ScaleStartAngle 
        {
            get { return this._gauge.ScaleStartAngle; }
            set { this._gauge.ScaleStartAngle = value; }
        }
        /// <summary>
        /// Does the same work as SetTickBrush. Reading it also needs the current TickBrush to be a
        /// SolidColorBrush.
        /// </summary>
        public int TickBrush
        {
            get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)this._gauge.TickBrush).Color); }
            set { this._gauge.TickBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); }
        }
        public double TickStartExtent 
        {
            get { return this._gauge.TickStartExtent; }
            set { this._gauge.TickStartExtent = value; }
        }
        public double TickStrokeThickness 
        {
            get { return this._gauge.TickStrokeThickness; }
            set { this._gauge.TickStrokeThickness = value; }
        }
        /// <summary>
        /// The constructor sets this to 0, so value changes are drawn without animation until a
        /// caller sets a positive duration.
        /// </summary>
        public int TransitionDuration
        {
            get { return this._gauge.TransitionDuration; }
            set { this._gauge.TransitionDuration = value; }
        }
        /// <summary>
        /// Maps the bool onto two display modes: true gives Overlay and false gives Hidden. The
        /// getter is true only for Overlay, so any other mode the gauge may hold reads back as
        /// false.
        /// </summary>
        public bool HighlightValueEnabled
        {
            get { return this._gauge.HighlightValueDisplayMode == HighlightedValueDisplayMode.Overlay; }
            set { this._gauge.HighlightValueDisplayMode = value ? HighlightedValueDisplayMode.Overlay : HighlightedValueDisplayMode.Hidden; }
        }
        public double HighlightValue
        {
            get { return this._gauge.HighlightValue; }
            set { this._gauge.HighlightValue = value; }
        }
        public double Value
        {
            get { return this._gauge.Value; }
            set { this._gauge.Value = value; }
        }

        /// <summary>
        /// The steps run in a fixed order: create the gauge, disable transitions, attach it to the
        /// view, then subscribe. The subscription makes every later label request come through
        /// GetFormattedNumber.
        /// </summary>
        public RVRadialGaugeNative(String contextId) : base(contextId)
		{
            this._gauge = new XamRadialGauge();
            this._gauge.TransitionDuration = 0;
            this.AddSubview(this._gauge);

            this._gauge.FormatLabel += this.GetFormattedNumber;
		}

        /// <summary>
        /// Handler for the gauge's FormatLabel event. It packs the label text at index 0 and the
        /// numeric value at index 1 into a CPList, calls the block and uses the returned string as
        /// the new label. For example, a tick at 50 labelled "50" passes ["50", 50], and a block
        /// returning "50%" makes the gauge draw "50%".
        /// </summary>
        private void GetFormattedNumber(object sender, FormatRadialGaugeLabelEventArgs args)
        {
            if(this._formattingBlock != null)
            {
                CPList state = new CPList();
                state.Add(args.Label);
                state.Add(args.Value);
                args.Label = this._formattingBlock(state);
            }
        }

        /// <summary>
        /// Sets the family and size for the gauge's general labels. Title and subtitle fonts are
        /// separate and are set through SetTitleFont and SetSubtitleFont.
        /// </summary>
        public void SetFont(FontFamily font, string fontName, double fontSize)
        {
            this._gauge.FontFamily = font;
            this._gauge.FontSize = fontSize;
        }

        /// <summary>
        /// Clears the range collection before adding, so after each call the gauge holds exactly
        /// one range. For example, SetRange(0, 70) followed by SetRange(70, 100) leaves only the 70
        /// to 100 band.
        /// </summary>
        public void SetRange(double startValue, double endValue) {
            XamRadialGaugeRange newRange = new XamRadialGaugeRange();
            newRange.StartValue = startValue;
            newRange.EndValue = endValue;
            this._gauge.Ranges.Clear();
            this._gauge.Ranges.Add(newRange);
        }

        /// <summary>
        /// Replaces the whole RangeBrushes collection with a one-brush collection, so the single
        /// range built by SetRange is filled with this color.
        /// </summary>
        public void SetRangeBrush(int color) 
        {
            SolidColorBrush rangeFill = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
            BrushCollection newBrushes = new BrushCollection();
            newBrushes.Add(rangeFill);
            this._gauge.RangeBrushes = newBrushes;
        }

        /// <summary>
        /// The same brush instance is used for both fill and outline, so the needle shows as one
        /// solid color.
        /// </summary>
        public void SetNeedleBrush(int color) 
        {
            SolidColorBrush needle = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
            this._gauge.NeedleBrush = needle;
            this._gauge.NeedleOutline = needle;
        }

        public void SetTickBrush(int color) 
        {
            SolidColorBrush tickColor = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
            this._gauge.TickBrush = tickColor;
        }

        public void SetMinorTickBrush(int color)
        {
            SolidColorBrush tickColor = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
            this._gauge.MinorTickBrush = tickColor;
        }

        /// <summary>
        /// Takes no arguments and always applies a fitted backing and a circular needle pivot.
        /// </summary>
        public void SetShape()
        {
            this._gauge.BackingShape = RadialGaugeBackingShape.Fitted; 
	        this._gauge.NeedlePivotShape = RadialGaugePivotShape.Circle; 
        } 

        /// <summary>
        /// Applies theme colors. Background, backing fill and backing outline all use the widget
        /// background, so the gauge backing blends into its widget. Labels, title and subtitle
        /// share the foreground color at 80 percent opacity, and the scale takes the theme's
        /// CFNoneColor. Calling SetTitleBrush, SetSubtitleBrush or ScaleBrush afterwards overrides
        /// these choices, and calling SetStyling again restores them.
        /// </summary>
        public void SetStyling(DashboardTheme theme)
        {
            this._gauge.Background = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(theme.WidgetBackgroundColor));
            this._gauge.BackingBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(theme.WidgetBackgroundColor));
            this._gauge.BackingOutline = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(theme.WidgetBackgroundColor));

            // Alpha is applied to the theme foreground before the theme resolves it to a native
            // color. The one resulting brush is shared by the label, title and subtitle
            // properties.
            var labelColor = new SolidColorBrush(theme.ResolveNativeColor(ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_80)));
            this._gauge.FontBrush = labelColor;
            this._gauge.TitleBrush = labelColor;
            this._gauge.SubtitleBrush = labelColor;
            this._gauge.ScaleBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(theme.CFNoneColor));
        }

        /// <summary>
        /// The base class handles the size change first. The gauge is then measured at origin 0,0
        /// with the full width and height, so it always covers the whole view.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            base.MeasureView(this._gauge, 0, 0, w, h);
        }

        /// <summary>
        /// Passes the flag straight to the gauge's OpticalScalingEnabled with no other side effect.
        /// </summary>
        public void SetOpticalScalingEnabled(bool isEnabled)
        {
            this._gauge.OpticalScalingEnabled = isEnabled;
        }

        public void SetTitleText(string text)
        {
            this._gauge.TitleText = text;
        }

        public void SetSubtitleText(string text)
        {
            this._gauge.SubtitleText = text;
        }

        /// <summary>
        /// Only the family and size reach the gauge; this affects the title text set through
        /// SetTitleText.
        /// </summary>
        public void SetTitleFont(FontFamily font, string fontName, double fontSize)
        {
            this._gauge.TitleFontFamily = font;
            this._gauge.TitleFontSize = fontSize;
        }

        public void SetSubtitleFont(FontFamily font, string fontName, double fontSize)
        {
            this._gauge.SubtitleFontFamily = font;
            this._gauge.SubtitleFontSize = fontSize;
        }

        /// <summary>
        /// Overrides the title color that SetStyling assigned until SetStyling runs again.
        /// </summary>
        public void SetTitleBrush(int color)
        {
            SolidColorBrush titleBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
            this._gauge.TitleBrush = titleBrush;
        }

        /// <summary>
        /// Overrides the subtitle color that SetStyling assigned, in the same way as SetTitleBrush
        /// does for the title.
        /// </summary>
        public void SetSubtitleBrush(int color)
        {
            SolidColorBrush subtitleBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
            this._gauge.SubtitleBrush = subtitleBrush;
        }
    }
}
