using Infragistics.Reveal.Controls.Charts;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// A wrapper class for the Infragistics XamFunnelChart.
    /// </summary>
    public class RVFunnelChartNative : CPViewBase
    {
        private XamFunnelChart _funnelChart;
        private CPDictionary _brushesLookup;
        private DataVisualizationItemData _interactionSliceItemData;
        private PointExecutionBlock _clickBlock;
        private PointExecutionBlock _enterBlock;
        private PointExecutionBlock _hoverBlock;
        private ExecutionBlock _leaveBlock;
        private string _othersSliceText;
        /// <summary>
        /// Negative coordinates mean no hover has been recorded yet, so the first hover event
        /// always passes the duplicate-position check below.
        /// </summary>
        private Point _lastHover = new Point(-1, -1);

        /// <summary>
        /// Gets or sets the text that should be used for the Others slice in the funnel chart.
        /// </summary>
        public string OthersSliceText
        {
            get
            {
                return _othersSliceText;
            }
            set
            {
                _othersSliceText = value;
            }
        }

        /// <summary>
        /// Gets or sets the background brush used by the chart.
        /// </summary>
        public int BackgroundBrush
        {
            get
            {
                // Assumes the background is a SolidColorBrush; any other brush type makes the cast
                // yield null and the getter throws.
                return NativeColorUtility.ConvertNativeColorToInt((_funnelChart.Background as SolidColorBrush).Color);
            }
            set
            {
                _funnelChart.Background = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value));
            }
        }

        /// <summary>
        /// Gets or sets the delegate to be called when a data point is clicked.
        /// </summary>
        public PointExecutionBlock ClickHandler
        {
            get
            {
                return _clickBlock;
            }
            set
            {
                _clickBlock = value;
            }
        }

        /// <summary>
        /// Gets or sets the font family used when displaying labels in the chart.
        /// </summary>
        public FontFamily FontFamily
        {
            get
            {
                return _funnelChart.FontFamily;
            }
            set
            {
                ((System.Windows.Controls.Control)_funnelChart).FontFamily = value;
            }
        }

        /// <summary>
        /// Gets or sets the font size used when displaying labels on the chart.
        /// </summary>
        public double FontSize
        {
            get
            {
                return _funnelChart.FontSize;
            }
            set
            {
                ((System.Windows.Controls.Control)_funnelChart).FontSize = value;
            }
        }

        /// <summary>
        /// Gets or sets the delegate to be called when user's mouse hovers over a data point.
        /// </summary>
        public PointExecutionBlock HoverHandler
        {
            get
            {
                return _hoverBlock;
            }
            set
            {
                _hoverBlock = value;
            }
        }

        /// <summary>
        /// Gets or sets the delegate to be called when user's mouse enters over a data point.
        /// </summary>
        public PointExecutionBlock EnterHandler
        {
            get
            {
                return _enterBlock;
            }
            set
            {
                _enterBlock = value;
            }
        }

        /// <summary>
        /// Gets or sets the member path value used for getting the inner label for each data item.
        /// </summary>
        public string InnerLabelMemberPath
        {
            get
            {
                return _funnelChart.InnerLabelMemberPath;
            }
            set
            {
                _funnelChart.InnerLabelMemberPath = value;
            }
        }

        /// <summary>
        /// Gets or sets the member path value used for getting if the item should be highlighted.
        /// </summary>
        public string HighlightedValueMemberPath
        {
            get
            {
                return _funnelChart.HighlightedValueMemberPath;
            }
            set
            {
                _funnelChart.HighlightedValueMemberPath = value;
            }
        }

        /// <summary>
        /// Sets the list used for binding to data.
        /// </summary>
        public CPList ItemsSource
        {
            set
            {
                _funnelChart.ItemsSource = value;
            }
        }

        /// <summary>
        /// Gets or sets the color used for rendering the labels on the chart.
        /// </summary>
        public int LabelColor
        {
            get
            {
                // Like BackgroundBrush, this only works while Foreground is a SolidColorBrush.
                return NativeColorUtility.ConvertNativeColorToInt((_funnelChart.Foreground as SolidColorBrush).Color);
            }
            set
            {
                _funnelChart.Foreground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value));
            }
        }

        /// <summary>
        /// Gets or sets the delegate to be called when the user's mouse leaves a data item.
        /// </summary>
        public ExecutionBlock LeaveHandler
        {
            get
            {
                return _leaveBlock;
            }
            set
            {
                _leaveBlock = value;
            }
        }

        /// <summary>
        /// Sets the IRVDataVisualizationNativeElement to be used as the chart's Legend.
        /// </summary>
        public IRVDataVisualizationNativeElement Legend
        {
            set
            {
                // A null value detaches the legend; any other value must return an ItemLegend from
                // GetNativeElement or the cast throws.
                if (value == null)
                {
                    _funnelChart.Legend = null;
                }
                else
                {
                    _funnelChart.Legend = (ItemLegend)value.GetNativeElement();
                }
            }
        }

        /// <summary>
        /// Gets or sets the member path value used for getting the outer label for each data item.
        /// </summary>
        public string OuterLabelMemberPath
        {
            get
            {
                return _funnelChart.OuterLabelMemberPath;
            }
            set
            {
                _funnelChart.OuterLabelMemberPath = value;
            }
        }

        /// <summary>
        /// Gets or sets the member path value used for getting the value for each data item.
        /// </summary>
        public string ValueMemberPath
        {
            get
            {
                return _funnelChart.ValueMemberPath;
            }
            set
            {
                _funnelChart.ValueMemberPath = value;
            }
        }

        /// <summary>
        /// Creates an instance of RVFunnelChartNative.
        /// </summary>
        /// <param name="contextId">
        /// The context id.
        /// </param>
        public RVFunnelChartNative(string contextId) : base(contextId)
        {
            _brushesLookup = new CPDictionary();

            _funnelChart = new XamFunnelChart();
            ((System.Windows.FrameworkElement)_funnelChart).MinHeight = 50;
            ((System.Windows.FrameworkElement)_funnelChart).MinWidth = 50;
            // Weighted display sizes each slice by its value rather than giving every slice the
            // same height.
            _funnelChart.FunnelSliceDisplay = FunnelSliceDisplay.Weighted;
            _funnelChart.OuterLabelAlignment = OuterLabelAlignment.Left;
            // Outer labels are hidden on the chart but still supply the legend item text, because
            // UseOuterLabelsForLegend is set.
            _funnelChart.OuterLabelVisibility = Visibility.Collapsed;
            _funnelChart.UseOuterLabelsForLegend = true;
            _funnelChart.BottomEdgeWidth = 0.2;
            // Brushes and Outlines start as empty collections so SetBrushes and AddBrush can clear
            // and refill them without null checks.
            _funnelChart.Brushes = new Infragistics.Reveal.BrushCollection();
            _funnelChart.Outlines = new Infragistics.Reveal.BrushCollection();

            _funnelChart.SliceHover += new Infragistics.Reveal.Controls.Charts.FunnelSliceEventHandler(SliceHover);
            _funnelChart.SliceEnter += new Infragistics.Reveal.Controls.Charts.FunnelSliceEventHandler(SliceEnter);
            _funnelChart.SliceLeave += new Infragistics.Reveal.Controls.Charts.FunnelSliceEventHandler(SliceLeave);
            _funnelChart.SliceClicked += new Infragistics.Reveal.Controls.Charts.FunnelSliceClickedEventHandler(SliceClick);

            AddSubview(_funnelChart);
        }

        /// <summary>
        /// Adds one fill brush at the end of Brushes. A faded brush keeps the colour but has its
        /// alpha moved to the theme's 40% opacity, so callers must add brushes in slice order.
        /// </summary>
        private void AddBrush(Color brush, bool isFaded)
        {
            int longBrush = NativeColorUtility.ConvertNativeColorToInt(brush);
            int longWithWrapOpacity = ColorUtility.TransitionAlpha(longBrush, DashboardTheme.OPACITY_40);
            _funnelChart.Brushes.Add(new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(isFaded ? longWithWrapOpacity : longBrush)));
        }

        /// <summary>
        /// Gets the DataVisualizationItemData of the active (hovered point) in the chart.
        /// </summary>
        public DataVisualizationItemData GetActiveItemData()
        {
            return _interactionSliceItemData;
        }

        /// <summary>
        /// Multiplier applied to a slice colour's alpha for highlighted values. Derived classes can
        /// change it; with 0.2, an alpha of 255 becomes (int)(255 * 0.2) = 51.
        /// </summary>
        protected virtual double HighlightedValuesFadeOpacity()
        {
            return 0.2;
        }

        public int GetSliceColorForIndex(int index)
        {
            // Indexes beyond the known colours return transparent rather than failing on the
            // lookup. Negative indexes are not guarded and go to the lookup.
            if (index > _brushesLookup.Count - 1)
            {
                return NativeColorUtility.ConvertNativeColorToInt(Colors.Transparent);
            }
            // Colours are keyed by the index as a string, matching the keys written in SetBrushes.
            return NativeColorUtility.ConvertNativeColorToInt((Color)_brushesLookup[NativeStringUtility.ToString(index)]);
        }

        public int GetSliceHighlightedColorForIndex(int index)
        {
            int fillColor = GetSliceColorForIndex(index);
            return ColorUtility.ApplyAlphaToColor((int)(ColorUtility.getAlpha(fillColor) * HighlightedValuesFadeOpacity()), fillColor);
        }

        /// <summary>
        /// A null list leaves the current colours in place. Any other list replaces the fills,
        /// outlines and lookup together so they stay aligned by index. Every entry must be a Color,
        /// or the casts throw.
        /// </summary>
        public void SetBrushes(CPList brushes)
        {
            if (brushes == null)
            {
                return;
            }
            _brushesLookup.Clear();
            _funnelChart.Brushes.Clear();
            _funnelChart.Outlines.Clear();
            for (int x = 0; x < brushes.Count; x++)
            {
                _funnelChart.Brushes.Add(new SolidColorBrush((Color)brushes[x]));
                _funnelChart.Outlines.Add(new SolidColorBrush((Color)brushes[x]));
                _brushesLookup[NativeStringUtility.ToString(x)] = (Color)brushes[x];
            }
        }

        private void SliceClick(object sender, Infragistics.Reveal.Controls.Charts.FunnelSliceClickedEventArgs e)
        {
            if (_clickBlock != null)
            {
                // Reports the left edge of the slice at its vertical middle, not the mouse
                // position.
                double x = e.Bounds.X;
                double y = e.Bounds.Y + e.Bounds.Height / 2.0;
                _clickBlock(x, y);
            }
        }

        private void SliceEnter(object sender, Infragistics.Reveal.Controls.Charts.FunnelSliceEventArgs e)
        {
            _interactionSliceItemData = (DataVisualizationItemData)e.Item;
            double x = e.Bounds.X;
            double y = e.Bounds.Y + e.Bounds.Height / 2.0;
            // Rebuilds every fill so that only the entered slice keeps full opacity and all the
            // others are faded. Outlines are left unchanged.
            _funnelChart.Brushes.Clear();
            for (int i = 0; i < _brushesLookup.Count; i++)
            {
                AddBrush((Color)_brushesLookup[NativeStringUtility.ToString(i)], e.Index != i);
            }
            // Entering reports through the enter delegate.
            if (_enterBlock != null)
            {
                _enterBlock(x, y);
            }
        }

        private void SliceHover(object sender, Infragistics.Reveal.Controls.Charts.FunnelSliceEventArgs e)
        {
            _interactionSliceItemData = (DataVisualizationItemData)e.Item;
            double x = e.Position.X;
            double y = e.Position.Y;
            // Skips repeated events at the same position so the hover delegate fires only when the
            // mouse has actually moved.
            if (_lastHover.X != x || _lastHover.Y != y)
            {
                _lastHover = new Point(x, y);
                if (_hoverBlock != null)
                {
                    _hoverBlock(x, y);
                }
            }
        }

        private void SliceLeave(object sender, Infragistics.Reveal.Controls.Charts.FunnelSliceEventArgs e)
        {
            _interactionSliceItemData = null;
            // Restores every slice to its unfaded colour from the lookup, undoing the fading done
            // in SliceEnter.
            _funnelChart.Brushes.Clear();
            for (int i = 0; i < _brushesLookup.Count; i++)
            {
                AddBrush((Color)_brushesLookup[NativeStringUtility.ToString(i)], false);
            }
            if (_leaveBlock != null)
            {
                _leaveBlock();
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // The chart fills the whole view, so it is laid out at the origin with the new size.
            base.MeasureView(_funnelChart, 0, 0, w, h);
        }

        static readonly Point _zero = new Point(0, 0);

        internal NativePoint GetPlotAreaOrigin()
        {
            // Returns this view's top-left corner in its parent's coordinates. This needs a parent
            // Visual; without one the transform call fails.
            Point transform = this.TransformToVisual(this.Parent as Visual).Transform(_zero);
            return new NativePoint((float)transform.X, (float)transform.Y);
        }
    }
}
