/*
 * Wraps a XamBulletGraph in a CPViewBase so callers can drive it with plain numbers and integer
 * colours. Most properties forward straight to the wrapped control. Colour properties pass through
 * BrushToInt and BrushFromInt to turn an int into a SolidColorBrush and back. The constructor
 * creates the control, adds it as a subview and hooks its label formatting to an optional
 * caller-supplied StringForObjectBlock. Comparative ranges are built from RVLinearGraphRange
 * values with AddRange and dropped with ClearRanges, and SizeChanged keeps the control filling the
 * view.
 */
using Infragistics.Reveal.Controls.Gauges;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    public class RVBulletGraphNative : CPViewBase
    {
        /// <summary>
        /// The wrapped control. It is assigned only in the constructor, so every property below can
        /// dereference it without a null check.
        /// </summary>
        XamBulletGraph _graph;
        /// <summary>
        /// Optional label formatter. While it is null, GetFormattedNumber leaves the control's own
        /// label text untouched.
        /// </summary>
        StringForObjectBlock _formattingBlock;
        
        /// <summary>
        /// Reads the colour back out of a brush. Because of the cast, the brush must be a
        /// SolidColorBrush: another brush type throws InvalidCastException, and a null brush throws
        /// NullReferenceException when Color is read.
        /// </summary>
        int BrushToInt(System.Windows.Media.Brush brush)
        {
            return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)brush).Color);
        }

        /// <summary>
        /// Creates a new SolidColorBrush on each call, so every colour setter hands the control a
        /// fresh brush object rather than changing an existing one.
        /// </summary>
        System.Windows.Media.Brush BrushFromInt(int brush)
        {
            return new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(brush));
        }

        //PROPERTIES

        #region Properties

        public int BackgroundBrush
        {
            get
            {
                // Round-trips through BrushToInt, so this getter only works while Background holds
                // a SolidColorBrush. The same holds for every int colour getter in this class.
                return BrushToInt(_graph.Background);
            }
            set
            {
                _graph.Background = BrushFromInt(value);
            }
        }

        public int BackingBrush
        {
            get
            {
                return BrushToInt(_graph.BackingBrush);
            }
            set
            {
                _graph.BackingBrush = BrushFromInt(value);
            }
        }

        public int BackingOutline
        {
            get
            {
                return BrushToInt(_graph.BackingOutline);
            }
            set
            {
                _graph.BackingOutline = BrushFromInt(value);
            }
        }

        public int FontBrush
        {
            get
            {
                return BrushToInt(_graph.FontBrush);
            }
            set
            {
                _graph.FontBrush = BrushFromInt(value);
            }
        }

        public System.Windows.Media.FontFamily FontFamily
        {
            get
            {
                return _graph.FontFamily;
            }
            set
            {
                _graph.FontFamily = value;
            }
        }

        public double FontSize
        {
            get
            {
                return _graph.FontSize;
            }
            set
            {
                _graph.FontSize = value;
            }
        }

        /// <summary>
        /// Stored here rather than forwarded to the control. GetFormattedNumber reads the field
        /// each time a label is formatted, so a new block applies to the next formatting pass
        /// without re-subscribing.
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
                return _graph.Height;
            }
            set
            {
                _graph.Height = value;
            }
        }

        public double GaugeWidth
        {
            get
            {
                return _graph.Width;
            }
            set
            {
                _graph.Width = value;
            }
        }

        public double Interval
        {
            get
            {
                return _graph.Interval;
            }
            set
            {
                _graph.Interval = value;
            }
        }

        public double LabelExtent
        {
            get
            {
                return _graph.LabelExtent;
            }
            set
            {
                _graph.LabelExtent = value;
            }
        }

        public double LabelInterval
        {
            get
            {
                return _graph.LabelInterval;
            }
            set
            {
                _graph.LabelInterval = value;
            }
        }

        public double MaximumValue
        {
            get
            {
                return _graph.MaximumValue;
            }
            set
            {
                _graph.MaximumValue = value;
            }
        }

        public double MinimumValue
        {
            get
            {
                return _graph.MinimumValue;
            }
            set
            {
                _graph.MinimumValue = value;
            }
        }

        public int MinorTickBrush
        {
            get
            {
                return BrushToInt(_graph.MinorTickBrush);
            }
            set
            {
                _graph.MinorTickBrush = BrushFromInt(value);
            }
        }

        public double MinorTickCount
        {
            get
            {
                return _graph.MinorTickCount;
            }
            set
            {
                _graph.MinorTickCount = value;
            }
        }

        public double MinorTickStrokeThickness
        {
            get
            {
                return _graph.MinorTickStrokeThickness;
            }
            set
            {
                _graph.MinorTickStrokeThickness = value;
            }
        }

        public double MinorTickEndExtent
        {
            get
            {
                return _graph.MinorTickEndExtent;
            }
            set
            {
                _graph.MinorTickEndExtent = value;
            }
        }

        public double MinorTickStartExtent
        {
            get
            {
                return _graph.MinorTickStartExtent;
            }
            set
            {
                _graph.MinorTickStartExtent = value;
            }
        }

        public double TargetValue
        {
            get
            {
                return _graph.TargetValue;
            }
            set
            {
                _graph.TargetValue = value;
            }
        }

        public double TargetValueInnerExtent
        {
            get
            {
                return _graph.TargetValueInnerExtent;
            }
            set
            {
                _graph.TargetValueInnerExtent = value;
            }
        }

        public double TargetValueOuterExtent
        {
            get
            {
                return _graph.TargetValueOuterExtent;
            }
            set
            {
                _graph.TargetValueOuterExtent = value;
            }
        }

        public int TargetValueBrush
        {
            get
            {
                return BrushToInt(_graph.TargetValueBrush);
            }
            set
            {
                _graph.TargetValueBrush = BrushFromInt(value);
            }
        }

        public int TargetValueOutline
        {
            get
            {
                return BrushToInt(_graph.TargetValueOutline);
            }
            set
            {
                _graph.TargetValueOutline = BrushFromInt(value);
            }
        }

        public int TickBrush
        {
            get
            {
                return BrushToInt(_graph.TickBrush);
            }
            set
            {
                _graph.TickBrush = BrushFromInt(value);
            }
        }

        public double TickStrokeThickness
        {
            get
            {
                return _graph.TickStrokeThickness;
            }
            set
            {
                _graph.TickStrokeThickness = value;
            }
        }

        public double TargetValueBreadth
        {
            get
            {
                return _graph.TargetValueBreadth;
            }
            set
            {
                _graph.TargetValueBreadth = value;
            }
        }

        public double TargetValueStrokeThickness
        {
            get
            {
                return _graph.TargetValueStrokeThickness;
            }
            set
            {
                _graph.TargetValueStrokeThickness = value;
            }
        }
        
        public double TickEndExtent
        {
            get
            {
                return _graph.TickEndExtent;
            }
            set
            {
                _graph.TickEndExtent = value;
            }
        }

        public double TickStartExtent
        {
            get
            {
                return _graph.TickStartExtent;
            }
            set
            {
                _graph.TickStartExtent = value;
            }
        }

        public int TransitionDuration
        {
            get
            {
                return _graph.TransitionDuration;
            }
            set
            {
                _graph.TransitionDuration = value;
            }
        }

        /// <summary>
        /// Collapses the display mode to a bool. Reading gives true only for Overlay, so any other
        /// mode the control holds reads back as false. Setting false always chooses Hidden.
        /// </summary>
        public bool HighlightValueEnabled
        {
            get
            {
                return _graph.HighlightValueDisplayMode == Infragistics.Reveal.HighlightedValueDisplayMode.Overlay;
            }
            set
            {
                _graph.HighlightValueDisplayMode = value ? Infragistics.Reveal.HighlightedValueDisplayMode.Overlay : 
                    Infragistics.Reveal.HighlightedValueDisplayMode.Hidden;
            }
        }

        public double Value
        {
            get
            {
                return _graph.Value;
            }
            set
            {
                _graph.Value = value;
            }
        }

        public double HighlightValue
        {
            get
            {
                return _graph.HighlightValue;
            }
            set
            {
                _graph.HighlightValue = value;
            }
        }

        public double ValueInnerExtent
        {
            get
            {
                return _graph.ValueInnerExtent;
            }
            set
            {
                _graph.ValueInnerExtent = value;
            }
        }

        public double ValueOuterExtent
        {
            get
            {
                return _graph.ValueOuterExtent;
            }
            set
            {
                _graph.ValueOuterExtent = value;
            }
        }

        public int ValueOutline
        {
            get
            {
                return BrushToInt(_graph.ValueOutline);
            }
            set
            {
                _graph.ValueOutline = BrushFromInt(value);
            }
        }

        public int ValueBrush
        {
            get
            {
                return BrushToInt(_graph.ValueBrush);
            }
            set
            {
                _graph.ValueBrush = BrushFromInt(value);
            }
        }

        #endregion

        //INIT

        public RVBulletGraphNative (string contextId) : base(contextId)
        {
            // The control must exist before anything else, because every property getter and
            // setter dereferences _graph.
            _graph = new XamBulletGraph();
            AddSubview(_graph);

            // Subscribed once for the lifetime of the view; the handler itself checks whether a
            // formatter has been supplied.
            _graph.FormatLabel += GetFormattedNumber;
            _graph.MergeViewports = true;
            // Drawing is not clipped to the control's bounds, so parts of the graph may render
            // outside the rectangle given to MeasureView.
            _graph.ClipToBounds = false;
            // Fixed scale extents applied at construction. No property of this class exposes them,
            // so callers cannot change them afterwards.
            _graph.ScaleStartExtent = 0.005;
            _graph.ScaleEndExtent = 1f;

            // Zero padding and margin let the control occupy exactly the rectangle passed to
            // MeasureView in SizeChanged.
            _graph.Padding = new Thickness(0);
            _graph.Margin = new Thickness(0);
        }
        
        /// <summary>
        /// Handler for the control's FormatLabel event. When a formatter is set, it packs the
        /// default label at index 0 and the numeric value at index 1 into a CPList. The formatter's
        /// result then replaces the label, so the block depends on that order. For example, label
        /// "50" with value 50.0 goes in as ["50", 50.0], and whatever string comes back is drawn.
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

        /// <summary>
        /// Copies the start and end values, the four extents and the colour of the given range into
        /// a new XamLinearGraphRange and appends it. The values are read once, so later edits to
        /// range do not reach the drawn range. Nothing is de-duplicated: adding the same range
        /// twice draws two ranges, so call ClearRanges first to rebuild the set.
        /// </summary>
        public void AddRange (RVLinearGraphRange range)
        {
            XamLinearGraphRange graphRange = new XamLinearGraphRange();
            graphRange.StartValue = range.StartValue;
            graphRange.EndValue = range.EndValue;

            graphRange.InnerStartExtent = range.InnerStartExtent;
            graphRange.InnerEndExtent = range.InnerEndExtent;
            graphRange.OuterStartExtent = range.OuterStartExtent;
            graphRange.OuterEndExtent = range.OuterEndExtent;
            // The int colour is converted with the same BrushFromInt used by the colour
            // properties, giving the range its own new brush.
            graphRange.Brush = BrushFromInt(range.Brush);

            _graph.Ranges.Add(graphRange);
        }

        /// <summary>
        /// Removes every range added through AddRange; all other graph settings are kept.
        /// </summary>
        public void ClearRanges ()
        {
            _graph.Ranges.Clear();
        }

        /// <summary>
        /// Runs the base handling first, then lays the graph out over the full w by h area starting
        /// at 0,0, so the graph tracks every size change of the view.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_graph, 0, 0, w, h);
        }
    }
}
