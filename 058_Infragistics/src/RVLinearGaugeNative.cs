/*
 * Wraps a XamLinearGauge in a CPViewBase so callers can set its scale, needle, ticks, labels and
 * colours as plain numbers. Colour properties convert between int colours and SolidColorBrush
 * through BrushToInt and BrushFromInt, and the other properties forward straight to the gauge. The
 * constructor creates the gauge, adds it as a subview, applies needle, backing and scale defaults,
 * and hooks label formatting to an optional StringForObjectBlock. Ranges are appended with
 * AddRange and removed with ClearRanges, and SizeChanged lays the gauge out over the whole view.
 */
using Infragistics.Reveal.Controls.Gauges;
using System.Windows;

namespace Infragistics
{
    public class RVLinearGaugeNative : CPViewBase
    {
        /// <summary>
        /// The wrapped gauge. It is assigned only in the constructor, so every property can
        /// dereference it directly.
        /// </summary>
        XamLinearGauge _gauge;

        /// <summary>
        /// Optional label formatter. While it is null, labels keep the text the gauge produced.
        /// </summary>
        StringForObjectBlock _formattingBlock;

        /// <summary>
        /// The cast requires a SolidColorBrush: another brush type throws InvalidCastException, and
        /// a null brush throws NullReferenceException when Color is read.
        /// </summary>
        int BrushToInt(System.Windows.Media.Brush brush)
        {
            return NativeColorUtility.ConvertNativeColorToInt(((System.Windows.Media.SolidColorBrush)brush).Color);
        }

        /// <summary>
        /// Each call creates a new SolidColorBrush, so every colour set gives the gauge a fresh
        /// brush.
        /// </summary>
        System.Windows.Media.Brush BrushFromInt(int brush)
        {
            return new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(brush));
        }

        #region Properties

        public int BackgroundBrush
        {
            get
            {
                // Like every int colour getter here, this only succeeds while the gauge holds a
                // SolidColorBrush for that colour.
                return BrushToInt(_gauge.Background);
            }
            set
            {
                _gauge.Background = BrushFromInt(value);
            }
        }

        public int BackingBrush
        {
            get
            {
                return BrushToInt(_gauge.BackingBrush);
            }
            set
            {
                _gauge.BackingBrush = BrushFromInt(value);
            }
        }

        public int BackingOutline
        {
            get
            {
                return BrushToInt(_gauge.BackingOutline);
            }
            set
            {
                _gauge.BackingOutline = BrushFromInt(value);
            }
        }

        public double BackingStrokeThickness
        {
            get
            {
                return _gauge.BackingStrokeThickness;
            }
            set
            {
                _gauge.BackingStrokeThickness = value;
            }
        }

        public int FontBrush
        {
            get
            {
                return BrushToInt(_gauge.FontBrush);
            }
            set
            {
                _gauge.FontBrush = BrushFromInt(value);
            }
        }

        public System.Windows.Media.FontFamily FontFamily
        {
            get
            {
                return _gauge.FontFamily;
            }
            set
            {
                _gauge.FontFamily = value;
            }
        }

        public double FontSize
        {
            get
            {
                return _gauge.FontSize;
            }
            set
            {
                _gauge.FontSize = value;
            }
        }

        /// <summary>
        /// Stored, not forwarded. GetFormattedNumber reads the field on every label, so replacing
        /// the block takes effect on the next formatting pass.
        /// </summary>
        public StringForObjectBlock FormatLabel
        {
            get
            {
                return _formattingBlock;
            }
            set
            {
                _formattingBlock = value;
            }
        }

        public double GaugeHeight
        {
            get
            {
                return _gauge.Height;
            }
            set
            {
                _gauge.Height = value;
            }
        }

        public double GaugeWidth
        {
            get
            {
                return _gauge.Width;
            }
            set
            {
                _gauge.Width = value;
            }
        }

        public double Interval
        {
            get
            {
                return _gauge.Interval;
            }
            set
            {
                _gauge.Interval = value;
            }
        }

        public double LabelExtent
        {
            get
            {
                return _gauge.LabelExtent;
            }
            set
            {
                _gauge.LabelExtent = value;
            }
        }

        public double LabelInterval
        {
            get 
            {
                return _gauge.LabelInterval;
            }
            set
            {
                _gauge.LabelInterval = value;
            }
        }

        public double MaximumValue
        {
            get
            {
                return _gauge.MaximumValue;
            }
            set
            {
                _gauge.MaximumValue = value;
            }
        }

        public double MinimumValue
        {
            get
            {
                return _gauge.MinimumValue;
            }
            set
            {
                _gauge.MinimumValue = value;
            }
        }

        public int MinorTickBrush
        {
            get
            {
                return BrushToInt(_gauge.MinorTickBrush);
            }
            set
            {
                _gauge.MinorTickBrush = BrushFromInt(value);
            }
        }

        public double MinorTickEndExtent
        {
            get
            {
                return _gauge.MinorTickEndExtent;
            }
            set
            {
                _gauge.MinorTickEndExtent = value;
            }
        }

        public double MinorTickStartExtent
        {
            get
            {
                return _gauge.MinorTickStartExtent;
            }
            set
            {
                _gauge.MinorTickStartExtent = value;
            }
        }

        public double NeedleBreadth
        {
            get
            {
                return _gauge.NeedleBreadth;
            }
            set
            {
                _gauge.NeedleBreadth = value;
            }
        }

        public int NeedleBrush
        {
            get
            {
                return BrushToInt(_gauge.NeedleBrush);
            }
            set
            {
                _gauge.NeedleBrush = BrushFromInt(value);
            }
        }

        public double NeedleInnerExtent
        {
            get
            {
                return _gauge.NeedleInnerExtent;
            }
            set
            {
                _gauge.NeedleInnerExtent = value;
            }
        }

        public double NeedleOuterExtent
        {
            get
            {
                return _gauge.NeedleOuterExtent;
            }
            set
            {
                _gauge.NeedleOuterExtent = value;
            }
        }

        public int NeedleOutline
        {
            get
            {
                return BrushToInt(_gauge.NeedleOutline);
            }
            set
            {
                _gauge.NeedleOutline = BrushFromInt(value);
            }
        }

        public int TickBrush
        {
            get
            {
                return BrushToInt(_gauge.TickBrush);
            }
            set
            {
                _gauge.TickBrush = BrushFromInt(value);
            }
        }

        public double TickEndExtent
        {
            get
            {
                return _gauge.TickEndExtent;
            }
            set
            {
                _gauge.TickEndExtent = value;
            }
        }

        public double TickStartExtent
        {
            get
            {
                return _gauge.TickStartExtent;
            }
            set
            {
                _gauge.TickStartExtent = value;
            }
        }

        public int TransitionDuration
        {
            get
            {
                return _gauge.TransitionDuration;
            }
            set
            {
                _gauge.TransitionDuration = value;
            }
        }

        /// <summary>
        /// True only when the display mode is Overlay; setting false always selects Hidden, and any
        /// other mode reads back as false.
        /// </summary>
        public bool HighlightValueEnabled
        {
            get
            {
                return _gauge.HighlightValueDisplayMode == Infragistics.Reveal.HighlightedValueDisplayMode.Overlay;
            }
            set
            {
                _gauge.HighlightValueDisplayMode = value ? Infragistics.Reveal.HighlightedValueDisplayMode.Overlay : 
                    Infragistics.Reveal.HighlightedValueDisplayMode.Hidden;
            }
        }

        public double HighlightValue
        {
            get
            {
                return _gauge.HighlightValue;
            }
            set
            {
                _gauge.HighlightValue = value;
            }
        }

        public double Value
        {
            get
            {
                return _gauge.Value;
            }
            set
            {
                _gauge.Value = value;
            }
        }

        #endregion

        public RVLinearGaugeNative(string contextId) : base(contextId)
        {
            // The gauge is created before anything else because all properties dereference _gauge.
            _gauge = new XamLinearGauge();
            AddSubview(_gauge);

            // Construction defaults: needle outer extent 0.875 and a triangle shape, no backing
            // stroke, backing from extent 0 to 1, and scale from 0.0075 to 1. NeedleOuterExtent
            // and BackingStrokeThickness can be overridden later through their properties. The
            // shape, backing extents and scale extents have no property here.
            _gauge.NeedleOuterExtent = 0.875f;
            _gauge.NeedleShape = LinearGraphNeedleShape.Triangle;
            // Subscribed once; the handler checks for a formatter on each call.
            _gauge.FormatLabel += GetFormattedNumber;
            _gauge.MergeViewports = true;
            // Drawing is not clipped to the gauge's bounds, so the needle or labels may render
            // past the rectangle given to MeasureView.
            _gauge.ClipToBounds = false;
            _gauge.BackingStrokeThickness = 0;
            _gauge.BackingInnerExtent = 0;
            _gauge.BackingOuterExtent = 1.0;
            _gauge.ScaleStartExtent = 0.0075;
            _gauge.ScaleEndExtent = 1f;

            // Zero padding and margin let the gauge fill exactly the rectangle passed to
            // MeasureView.
            _gauge.Padding = new Thickness(0);
            _gauge.Margin = new Thickness(0);
        }
        /// <summary>
        /// Sets the label height in the align event arguments to zero.
        /// </summary>
        private void _gauge_AlignLabel(object sender, AlignLinearGraphLabelEventArgs args)
        {
            args.Height = 0;
        }

        /// <summary>
        /// When a formatter is set, it passes the default label at index 0 and the value at index 1
        /// in a CPList, and the returned string replaces the label. For example, label "25" for
        /// value 25.0 is sent as ["25", 25.0].
        /// </summary>
        private void GetFormattedNumber(object sender, FormatLinearGraphLabelEventArgs args)
        {
            if (_formattingBlock != null)
            {
                CPList argsList = new CPList();
                argsList.Add(args.Label);
                argsList.Add(args.Value);
                args.Label = _formattingBlock(argsList);
            }
        }

        //API

        public void AddRange (RVLinearGraphRange range)
        {
            // Copies the values, the four extents and the colour of range into a new gauge range
            // and appends it. The values are read once, so later edits to range are not reflected,
            // and repeated calls add further ranges rather than replacing any.
            XamLinearGraphRange graphRange = new XamLinearGraphRange();
            graphRange.StartValue = range.StartValue;
            graphRange.EndValue = range.EndValue;

            graphRange.InnerStartExtent = range.InnerStartExtent;
            graphRange.InnerEndExtent = range.InnerEndExtent;
            graphRange.OuterStartExtent = range.OuterStartExtent;
            graphRange.OuterEndExtent = range.OuterEndExtent;
            // Builds the brush inline with the same int-to-colour conversion BrushFromInt uses.
            graphRange.Brush = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(range.Brush));

            _gauge.Ranges.Add(graphRange);
        }

        /// <summary>
        /// Removes every range added through AddRange and leaves the gauge's other settings in
        /// place.
        /// </summary>
        public void ClearRanges ()
        {
            _gauge.Ranges.Clear();
        }

        /// <summary>
        /// Runs the base handling first, then measures the gauge over the full w by h area from
        /// 0,0, so it fills the view after each resize.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_gauge, 0, 0, w, h);
        }
    }
}
