/*
 * Wraps a native bullet graph element in a view. The constructor configures its fixed extents and
 * tick styles once, and the Theme setter applies colours. The Set methods forward scale, value,
 * target, highlight and band ranges straight to the native element. SizeChanged stretches the
 * element over the whole view.
 */
using Infragistics.ReportPlus.DashboardModel;

using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RVBulletGraph : CPViewBase, IRVDataVisualizationVisualElement, IRVDataVisualizationNativeElement
    {
        private RVBulletGraphNative _graph;
        private FormattingSpec _formatting;
        private DashboardTheme _theme;
        /// <summary>
        /// Setting the theme restyles the graph at once. ApplyStyling reads Theme, so it needs a
        /// theme assigned first.
        /// </summary>
        public DashboardTheme Theme
        {
            get
            {
                return _theme;
            }
            set
            {
                _theme = value;
                ApplyStyling();
            }
        }

        public RVBulletGraph(string contextId) : base(contextId)
        {
            _graph = new RVBulletGraphNative(ContextId);
            SetupNativeElement(_graph);

            AddSubview(_graph);
        }

        public void AddElementToView(BaseVisualization visualization)
        {
            visualization.AddSubview(this);
        }

        public void RemoveElementFromView(BaseVisualization visualization)
        {
            visualization.RemoveSubview(this);
        }

        public object GetNativeElement()
        {
            return _graph;
        }

        /// <summary>
        /// Configures the _graph field and does not read the argument. Extents are fractions of the
        /// graph's breadth: the value bar covers 0.3 to 0.6 and the target marker 0.2 to 0.7.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            CPTheme theme = CurrentTheme;
            _graph.FontFamily = theme.RegularFont;
            _graph.FontSize = theme.FontSizeSecondary;

            _graph.TickStartExtent = 0;
            _graph.TickEndExtent = 0.15;
            _graph.TickStrokeThickness = 2;

            _graph.MinorTickStrokeThickness = 2;
            _graph.MinorTickEndExtent = 0.15;
            _graph.MinorTickStartExtent = 0;

            _graph.TargetValueInnerExtent = 0.2;
            _graph.TargetValueOuterExtent = 0.7;
            _graph.ValueInnerExtent = 0.3;
            _graph.ValueOuterExtent = 0.6;

            _graph.TargetValueBreadth = 7;
            _graph.TargetValueStrokeThickness = 0;

            _graph.LabelExtent = 0;
            // Scale labels are produced through GetFormattedNumber, which returns an empty string
            // for every value.
            _graph.FormatLabel = (argObject) =>
            {
                return GetFormattedNumber(argObject);
            };
        }

        public void ApplyStyling()
        {
            // Background, backing and outline all use the widget background colour. The font and
            // both tick brushes share the foreground colour at 80% opacity.
            _graph.BackgroundBrush = Theme.WidgetBackgroundColor;
            _graph.BackingBrush = Theme.WidgetBackgroundColor;
            _graph.BackingOutline = Theme.WidgetBackgroundColor;
            _graph.FontBrush = ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_80); ;
            _graph.TickBrush = _graph.FontBrush;
            _graph.MinorTickBrush = _graph.FontBrush;
        }

        private string GetFormattedNumber(object argObject)
        {
            return "";
        }

        public void SetFormattingSpec(FormattingSpec formatting)
        {
            _formatting = formatting;
        }

        /// <summary>
        /// Tick spacing and label spacing are always set to the same interval.
        /// </summary>
        public void SetLabelInterval(double interval)
        {
            _graph.Interval = interval;
            _graph.LabelInterval = interval;
        }

        public void SetMaximumValue(double value)
        {
            _graph.MaximumValue = value;
        }

        public void SetMinimumValue(double value)
        {
            _graph.MinimumValue = value;
        }

        /// <summary>
        /// Clears existing ranges first, so repeated calls replace the bands instead of adding
        /// more. All three bands have identical extents (inner 0, outer 0.8) and are added low,
        /// middle, then high.
        /// </summary>
        public void SetRanges(MinMaxRange highRange, int highColor, MinMaxRange middleRange, int middleColor, MinMaxRange lowRange, int lowColor)
        {
            _graph.ClearRanges();
            RVLinearGraphRange highRangeNative = new RVLinearGraphRange();
            highRangeNative.StartValue = highRange.Min;
            highRangeNative.EndValue = highRange.Max;
            highRangeNative.InnerStartExtent = 0;
            highRangeNative.InnerEndExtent = 0;
            highRangeNative.OuterStartExtent = 0.8;
            highRangeNative.OuterEndExtent = 0.8;
            highRangeNative.Brush = highColor;

            RVLinearGraphRange middleRangeNative = new RVLinearGraphRange();
            middleRangeNative.StartValue = middleRange.Min;
            middleRangeNative.EndValue = middleRange.Max;
            middleRangeNative.InnerStartExtent = 0;
            middleRangeNative.InnerEndExtent = 0;
            middleRangeNative.OuterStartExtent = 0.8;
            middleRangeNative.OuterEndExtent = 0.8;
            middleRangeNative.Brush = middleColor;

            RVLinearGraphRange lowRangeNative = new RVLinearGraphRange();
            lowRangeNative.StartValue = lowRange.Min;
            lowRangeNative.EndValue = lowRange.Max;
            lowRangeNative.InnerStartExtent = 0;
            lowRangeNative.InnerEndExtent = 0;
            lowRangeNative.OuterStartExtent = 0.8;
            lowRangeNative.OuterEndExtent = 0.8;
            lowRangeNative.Brush = lowColor;

            _graph.AddRange(lowRangeNative);
            _graph.AddRange(middleRangeNative);
            _graph.AddRange(highRangeNative);
        }

        public void SetTargetValue(double value)
        {
            _graph.TargetValue = value;
        }

        public void SetTransitionDuration(int duration)
        {
            _graph.TransitionDuration = duration;
        }

        public void SetValue(double value)
        {
            _graph.Value = value;
        }

        public void SetEnableHighlight(bool enable)
        {
            _graph.HighlightValueEnabled = enable;
        }

        public void SetHighlightValue(double value)
        {
            _graph.HighlightValue = value;
        }

        /// <summary>
        /// The native graph always fills the full bounds of this view.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            MeasureView(_graph, 0, 0, w, h);
        }
    }
}
