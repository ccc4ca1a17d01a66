/*
 * Presents a pie chart view that drives one of two charting controls, a XamDataPieChart or a
 * XamPieChart, picked once in the constructor from a per-context setting. Every public property
 * forwards to a private getter or setter that branches on _useDataPie, so only the chosen control
 * is touched and the other field stays null. Colours cross the boundary as ARGB ints converted by
 * NativeColorUtility. Slice pointer events from either control become the same enter, hover, leave
 * and click callbacks with chart coordinates, and the hovered item is kept for GetActiveItemData.
 */
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    public class RVPieChartNative : CPViewBase
    {
        private XamPieChart _pieChart;
        private XamDataPieChart _dataPieChart;
        /// <summary>
        /// Maps the string form of each slice index ("0", "1", ...) to its unfaded Color.
        /// SetBrushes fills it with contiguous keys, the enter and leave handlers rebuild the chart
        /// brushes from it, and its Count bounds GetSliceColorForIndex.
        /// </summary>
        private CPDictionary _brushesLookup;

        /// <summary>
        /// Data item of the slice under the pointer, set on enter or hover and cleared to null on
        /// leave; the data-pie hover compares against it to detect a move onto a different slice.
        /// </summary>
        private DataVisualizationItemData _interactionSliceItemData;
        /// <summary>
        /// Callbacks supplied by the host; each one is skipped when null.
        /// </summary>
        private PointExecutionBlock _clickBlock;
        private PointExecutionBlock _enterBlock;
        private PointExecutionBlock _hoverBlock;
        private ExecutionBlock _leaveBlock;

        /// <summary>
        /// Colour of the most recently entered slice; leave does not reset it, so it keeps the last
        /// value until another slice is entered.
        /// </summary>
        private Color _enterColor;
        /// <summary>
        /// Fixed in the constructor; chooses which of _dataPieChart or _pieChart exists and
        /// receives every forwarded call.
        /// </summary>
        private bool _useDataPie;

        public void Flush()
        {
            //no-op -Charts are responsible for freeing up memory when series items disappear...
        }

        /// <summary>
        /// Exchanges the chart background as an ARGB int; the getter casts Background to
        /// SolidColorBrush, which matches what the setter always assigns.
        /// </summary>
        public int BackgroundBrush 
        { 
            get => GetBackgroundBrush();
            set => SetBackgroundBrush(value);
        }

        public PointExecutionBlock ClickHandler
        {
            get => _clickBlock;
            set => _clickBlock = value;
        }
            
        public FontFamily FontFamily 
        { 
            get => GetFontFamily();
            set => SetFontFamily(value);
        }

        public double FontSize 
        { 
            get => GetFontSize();
            set => SetFontSize(value);
        }

        public PointExecutionBlock EnterHandler
        {
            get => _enterBlock;
            set => _enterBlock = value;
        }

        public PointExecutionBlock HoverHandler
        {
            get => _hoverBlock;
            set => _hoverBlock = value;
        }

        public double InnerExtent
        {
            get => GetInnerExtent();
            set => SetInnerExtent(value);
        }

        /// <summary>
        /// Maps to RadiusExtent on the data pie and to RadiusFactor on the classic pie.
        /// </summary>
        public double RadiusFactor
        {
            get => GetRadiusFactor();
            set => SetRadiusFactor(value);
        }

        public CPList ItemsSource { set => SetItemsSource(value); }

        /// <summary>
        /// Write-only; only the data pie receives the value, and with the classic pie it is
        /// dropped, since that chart shows the entered slice by fading the other brushes.
        /// </summary>
        public CPList HighlightedItemsSource
        {
            set
            {
                if (_useDataPie)
                {
                    _dataPieChart.HighlightedItemsSource = value;
                }
            }
        }

        public string LabelMemberPath
        {
            get => GetLabelMemberPath();
            set => SetLabelMemberPath(value);
        }

        /// <summary>
        /// On the data pie this reads and writes AngleAxisLabelForeground; on the classic pie,
        /// LabelOuterColor.
        /// </summary>
        public int LabelOuterColor 
        { 
            get => GetLabelOuterColor();
            set => SetLabelOuterColor(value);
        }

        public ExecutionBlock LeaveHandler
        {
            get => _leaveBlock;
            set => _leaveBlock = value;
        }

        public IRVDataVisualizationNativeElement Legend
        {
            set => SetLegend(value);
        }
            
            
        public string LegendLabelMemberPath 
        { 
            get => GetLegendLabelMemberPath();
            set => SetLegendLabelMemberPath(value);
        }
            
        /// <summary>
        /// True when empty values are listed in the legend; both charts start with EmptyValues in
        /// the constructor, so this reads true until set to false.
        /// </summary>
        public bool LegendShowZeroValues 
        { 
            get => GetLegendShowZeroValues();
            set => SetLegendShowZeroValues(value);
        }

        public string OthersSliceText 
        { 
            get => GetOthersSliceText();
            set => SetOthersSliceText(value); 
        }
        
        public double OthersSliceThreshold 
        { 
            get => GetOthersSliceThreshold();
            set => SetOthersSliceThreshold(value);
        }
        
        public double StartAngle 
        { 
            get => GetStartAngle();
            set => SetStartAngle(value);
        }
        
        public string ValueMemberPath 
        { 
            get => GetValueMemberPath();
            set => SetValueMemberPath(value);
        }

        public RVPieChartNative(string contextId) : base(contextId)
        {
            // Evaluated once; no later code changes _useDataPie, so switching chart type needs a
            // new instance.
            _useDataPie = RVUtility.Utility(contextId).DataPieChartEnabled();
            _brushesLookup = new CPDictionary();

            if (_useDataPie)
            {
                // Starts with an empty BrushCollection so GetBrushes does not return null and
                // SetBrushes can clear and fill it; the built-in tooltip is off, leaving pointer
                // feedback to the hover callbacks.
                _dataPieChart = new XamDataPieChart
                {
                    ToolTipType = ToolTipType.None,
                    LegendEmptyValuesMode = LegendEmptyValuesMode.EmptyValues,
                    SliceLabelContentMode = RadialLabelMode.LabelCategoryPercentage,
                    Brushes = new BrushCollection()
                };

                // The data pie is given no slice-enter handler, so DataPieSliceHover derives
                // entering from pointer moves.
                _dataPieChart.SeriesPointerMove += DataPieSliceHover;
                _dataPieChart.SeriesPointerLeave += DataPieSliceLeave;
                _dataPieChart.SeriesClick += DataPieSliceClick;
                AddSubview(_dataPieChart);
            }

            else
            {
                // Selection is switched off; entering a slice is shown instead by fading the other
                // brushes in PieSliceEnter.
                _pieChart = new XamPieChart
                {
                    LabelsPosition = LabelsPosition.OutsideEnd,
                    SelectionMode = SliceSelectionMode.None,
                    LegendEmptyValuesMode = LegendEmptyValuesMode.EmptyValues,
                    Brushes = new BrushCollection()
                };

                _pieChart.SliceHover += PieSliceHover;
                _pieChart.SliceEnter += PieSliceEnter;
                _pieChart.SliceLeave += PieSliceLeave;
                _pieChart.SliceClick += PieSliceClick;
                AddSubview(_pieChart);
            }
        }

        /// <summary>
        /// Appends one brush to the active chart. The colour becomes an ARGB int, a copy with its
        /// alpha moved by ColorUtility.TransitionAlpha to DashboardTheme.OPACITY_40 is made, and
        /// isFaded picks which of the two is converted back and added. Callers clear the collection
        /// first and add in index order, so brush positions match slice indices.
        /// </summary>
        private void AddBrush(Color brush, bool isFaded)
        {
            int localBrush = NativeColorUtility.ConvertNativeColorToInt(brush);
            int transBrush = ColorUtility.TransitionAlpha(localBrush, DashboardTheme.OPACITY_40);
            GetBrushes().Add(new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(isFaded ? transBrush : localBrush)));
        }

        public DataVisualizationItemData GetActiveItemData()
        {
            return _interactionSliceItemData;
        }

        /// <summary>
        /// Any index from 0 to Count-1 of _brushesLookup returns the colour captured at the last
        /// slice enter, not the colour stored for that index; an index at or past Count returns
        /// transparent. With three brushes, index 2 gives _enterColor and index 3 gives
        /// transparent.
        /// </summary>
        public int GetSliceColorForIndex(int index)
        {
            //for the index of the Brushes array, is should always be the case that this is index of Color + 1
            //use ConvertNativeColorToInt to convert it to ARGB, but all grays or greys will be swapped because of RGB rather than BGR in native
            return index > _brushesLookup.Count - 1 ? NativeColorUtility.ConvertNativeColorToInt(Colors.Transparent) : NativeColorUtility.ConvertNativeColorToInt(_enterColor);
        }

        /// <summary>
        /// Clears the lookup and the chart brushes before the null check, so passing null leaves
        /// the chart with no brushes. Each entry must be a Color because it is unboxed for both the
        /// brush and the lookup; index i is stored under its string key so the handlers can read
        /// the colours back in order.
        /// </summary>
        public void SetBrushes(CPList brushes)
        {
            _brushesLookup.Clear();

            BrushCollection brushCollection = GetBrushes();
            brushCollection.Clear();
            if (brushes == null)
            {
                return;
            }
            for (int i = 0; i < brushes.Count; i++)
            {
                brushCollection.Add(new SolidColorBrush((Color)brushes[i]));
                _brushesLookup[NativeStringUtility.ToString(i)] = (Color)brushes[i];
            }
        }

        #region XamPieChart
        private void PieSliceClick(object sender, SliceClickEventArgs e)
        {
            if (_clickBlock != null)
            {
                // Each axis falls back to the chart centre separately when its bound coordinate is
                // 0; otherwise x is the left edge and y the vertical middle of the bounds. With a
                // 400 by 300 chart and bounds X 0, Y 50, height 20, the callback gets (200, 60).
                double x = e.Bounds.X == 0.0 ? _pieChart.ActualWidth / 2 : e.Bounds.X;
                double y = e.Bounds.Y == 0.0 ? _pieChart.ActualHeight / 2 : e.Bounds.Y + (e.Bounds.Height / 2);
                _clickBlock.Invoke(x, y);
            }
        }

        private void PieSliceEnter(object sender, SliceEventArgs e)
        {
            // Slices whose data context is not a DataVisualizationItemData are ignored, so no
            // state or brushes change.
            if (!(e.DataContext is DataVisualizationItemData))
            {
                return;
            }
            _interactionSliceItemData = (DataVisualizationItemData)e.DataContext;
            // Assumes the slice fill is a SolidColorBrush, which holds for brushes added by
            // SetBrushes and AddBrush.
            _enterColor = ((SolidColorBrush)e.Fill).Color;
            double x = e.Bounds.X == 0.0 ? _pieChart.ActualWidth / 2 : e.Bounds.X;
            double y = e.Bounds.Y == 0.0 ? _pieChart.ActualHeight / 2 : e.Bounds.Y + (e.Bounds.Height / 2);

            // Rebuilds all brushes, fading every slice except the entered one. With three lookup
            // entries and e.Index 1, brushes 0 and 2 get the faded alpha and brush 1 keeps its
            // colour.
            _pieChart.Brushes.Clear();
            for (int i = 0; i < _brushesLookup.Count; i++)
            {
                AddBrush((Color)_brushesLookup[NativeStringUtility.ToString(i)], e.Index != i);
            }

            _enterBlock?.Invoke(x, y);
        }

        private void PieSliceHover(object sender, SliceEventArgs e)
        {
            if (!(e.DataContext is DataVisualizationItemData))
            {
                return;
            }
            _interactionSliceItemData = (DataVisualizationItemData)e.DataContext;
            // Hover passes the raw pointer position rather than the slice bounds used by enter and
            // click.
            double x = e.Position.X;
            double y = e.Position.Y;
            _hoverBlock?.Invoke(x, y);
        }

        private void PieSliceLeave(object sender, SliceEventArgs e)
        {
            _interactionSliceItemData = null;
            // Restores every brush to its unfaded colour, undoing the fading done on enter.
            _pieChart.Brushes.Clear();
            for (int i = 0; i < _brushesLookup.Count; i++)
            {
                AddBrush((Color)_brushesLookup[NativeStringUtility.ToString(i)], false);
            }
            _leaveBlock?.Invoke();
        }
        #endregion XamPieChart

        #region XamDataPieChart
        private void DataPieSliceHover(object sender, DomainChartSeriesPointerEventArgs e)
        {
            if (!(e.Item is DataVisualizationItemData))
            {
                return;
            }
            // Reference comparison: a different item means the pointer crossed to another slice.
            // If a slice was already active, the leave path runs first, so the host sees leave and
            // then enter.
            if (_interactionSliceItemData != e.Item)
            {
                if (_interactionSliceItemData != null)
                {
                    DataPieSliceLeave(sender, null);
                }
                _interactionSliceItemData = (DataVisualizationItemData)e.Item;
                // A result of -1 means no item index was found, and _enterColor then keeps its
                // previous value. No brushes are rebuilt here; fading applies only to the classic
                // pie.
                int index = e.Series.GetItemIndexFromSeriesPixel(e.PlotAreaPosition);
                if (index > -1)
                {
                    _enterColor = (Color)_brushesLookup[NativeStringUtility.ToString(index)];
                }
                _enterBlock?.Invoke(e.ChartPosition.X, e.ChartPosition.Y);
            }
            double x = e.ChartPosition.X;
            double y = e.ChartPosition.Y;
            // Hover fires on every pointer move, after the enter callback when the slice changed.
            _hoverBlock?.Invoke(x, y);
        }

        /// <summary>
        /// Also called from DataPieSliceHover with null event args, which works because e is not
        /// read.
        /// </summary>
        private void DataPieSliceLeave(object sender, DomainChartSeriesPointerEventArgs e)
        {
            _interactionSliceItemData = null;
            _leaveBlock?.Invoke();
        }

        private void DataPieSliceClick(object sender, DomainChartSeriesPointerEventArgs e)
        {
            if (_clickBlock != null)
            {
                // The bounding box of the value under the pointer stands in for the slice bounds
                // of the classic pie, with the same per-axis fallback to the chart centre when a
                // coordinate is 0.
                Rect fullsize = e.Series.GetSeriesValueBoundingBoxFromSeriesPixel(e.PlotAreaPosition);
                double x = fullsize.X == 0.0 ? _dataPieChart.ActualWidth / 2 : fullsize.X;
                double y = fullsize.Y == 0.0 ? _dataPieChart.ActualHeight / 2 : fullsize.Y + (fullsize.Height / 2);
                _clickBlock.Invoke(x, y);
            }
        }
        #endregion XamDataPieChart

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // Only the chart that exists is measured, filling the whole view from its origin.
            UIElement content = _useDataPie ? (UIElement)_dataPieChart : _pieChart;
            MeasureView(content, 0, 0, w, h);
        }

        /// <summary>
        /// Shared origin point, transformed to find where a visual's top-left corner lands in
        /// another visual's coordinates.
        /// </summary>
        static readonly Point _zero = new Point(0, 0);

        /// <summary>
        /// Adds the view's offset in its parent to the plot area's offset inside the chart. For the
        /// data pie the plot area and the chart are the same visual, so the second offset is (0,
        /// 0); for the classic pie it is the ContentPresenter's offset. Parent must be a Visual for
        /// the first transform.
        /// </summary>
        internal NativePoint GetPlotAreaOrigin()
        {
            // get the absolute position of this view
            Point loc = this.TransformToVisual(Parent as Visual).Transform(_zero);

            // get the relative position of the plot area relative to the container of this view 
            Visual plotArea = _useDataPie ? (Visual)_dataPieChart : (Visual)_pieChart.ContentPresenter;
            Visual activeChart = _useDataPie ? (Visual)_dataPieChart : _pieChart;
            Point plotAreaPos = plotArea.TransformToVisual(activeChart).Transform(_zero);

            return new NativePoint((float)loc.X + (float)plotAreaPos.X, (float)loc.Y + (float)plotAreaPos.Y);
        }

        #region Property functions
        private int GetBackgroundBrush()
            => NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)(_useDataPie ? _dataPieChart.Background : _pieChart.Background)).Color);

        private void SetBackgroundBrush(int brush)
        {
            if (_useDataPie)
            {
                _dataPieChart.Background = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(brush));
            }
            else
            {
                _pieChart.Background = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(brush));
            }
        }

        private int GetLabelOuterColor() => NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)(_useDataPie ? _dataPieChart.AngleAxisLabelForeground : _pieChart.LabelOuterColor)).Color);
        private void SetLabelOuterColor(int brush)
        {
            if (_useDataPie)
            {
                _dataPieChart.AngleAxisLabelForeground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(brush));
            }
            else
            {
                _pieChart.LabelOuterColor = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(brush));
            }
        }

        private FontFamily GetFontFamily()
        {
            return _useDataPie ? _dataPieChart.FontFamily : _pieChart.FontFamily;
        }

        private void SetFontFamily(FontFamily font)
        {
            if (_useDataPie)
            {
                _dataPieChart.FontFamily = font;
            }
            else
            {
                _pieChart.FontFamily = font;
            }
        }

        private double GetFontSize()
        {
            return _useDataPie ? _dataPieChart.FontSize : _pieChart.FontSize;
        }

        private void SetFontSize(double size)
        {
            if (_useDataPie)
            {
                _dataPieChart.FontSize = size;
            }
            else
            {
                _pieChart.FontSize = size;
            }
        }

        private double GetInnerExtent()
        {
            return _useDataPie ? _dataPieChart.InnerExtent : _pieChart.InnerExtent;
        }

        private void SetInnerExtent(double innerExtent)
        {
            if (_useDataPie)
            {
                _dataPieChart.InnerExtent = innerExtent;
            }
            else
            {
                _pieChart.InnerExtent = innerExtent;
            }
        }

        private double GetRadiusFactor()
        {
            return _useDataPie ? _dataPieChart.RadiusExtent : _pieChart.RadiusFactor;
        }

        private void SetRadiusFactor(double radius)
        {
            if (_useDataPie)
            {
                _dataPieChart.RadiusExtent = radius;
            }
            else
            {
                _pieChart.RadiusFactor = radius;
            }
        }

        private void SetItemsSource(CPList source)
        {
            if (_useDataPie)
            {
                _dataPieChart.ItemsSource = source;
            }
            else
            {
                _pieChart.ItemsSource = source;
            }
        }

        private string GetLabelMemberPath()
        {
            return _useDataPie ? _dataPieChart.LabelMemberPath : _pieChart.LabelMemberPath;
        }

        private void SetLabelMemberPath(string path)
        {
            if (_useDataPie)
            {
                _dataPieChart.LabelMemberPath = path;
            }
            else
            {
                _pieChart.LabelMemberPath = path;
            }
        }

        private void SetLegend(IRVDataVisualizationNativeElement legend)
        {
            // A null legend clears the chart's legend; otherwise the native element must be a
            // LegendBase.
            LegendBase legendElement = legend != null ? (LegendBase)(legend.GetNativeElement()) : null;
            if (_useDataPie)
            {
                _dataPieChart.Legend = legendElement;
            }
            else
            {
                _pieChart.Legend = legendElement;
            }
        }

        private string GetLegendLabelMemberPath()
        {
            return _useDataPie ? _dataPieChart.LegendLabelMemberPath : _pieChart.LegendLabelMemberPath;
        }

        private void SetLegendLabelMemberPath(string path)
        {
            if (_useDataPie)
            {
                _dataPieChart.LegendLabelMemberPath = path;
            }
            else
            {
                _pieChart.LegendLabelMemberPath = path;
            }
        }

        private bool GetLegendShowZeroValues()
        {
            return _useDataPie ? _dataPieChart.LegendEmptyValuesMode == LegendEmptyValuesMode.EmptyValues : _pieChart.LegendEmptyValuesMode == LegendEmptyValuesMode.EmptyValues;
        }

        private void SetLegendShowZeroValues(bool show)
        {
            // Maps false to NoEmptyValues, which drops empty values from the legend.
            LegendEmptyValuesMode val = show ? LegendEmptyValuesMode.EmptyValues : LegendEmptyValuesMode.NoEmptyValues;
            if (_useDataPie)
            {
                _dataPieChart.LegendEmptyValuesMode = val;
            }
            else
            {
                _pieChart.LegendEmptyValuesMode = val;
            }
        }

        private string GetOthersSliceText()
        {
            return _useDataPie ? _dataPieChart.OthersCategoryText : _pieChart.OthersCategoryText;
        }

        private void SetOthersSliceText(string text)
        {
            if (_useDataPie)
            {
                _dataPieChart.OthersCategoryText = text;
            }
            else
            {
                _pieChart.OthersCategoryText = text;
            }
        }

        private double GetOthersSliceThreshold()
        {
            return _useDataPie ? _dataPieChart.OthersCategoryThreshold : _pieChart.OthersCategoryThreshold;
        }

        private void SetOthersSliceThreshold(double threshold)
        {
            if (_useDataPie)
            {
                _dataPieChart.OthersCategoryThreshold = threshold;
            }
            else
            {
                _pieChart.OthersCategoryThreshold = threshold;
            }
        }

        private double GetStartAngle()
        {
            return _useDataPie ? _dataPieChart.StartAngle : _pieChart.StartAngle;
        }

        private void SetStartAngle(double angle)
        {
            if (_useDataPie)
            {
                _dataPieChart.StartAngle = angle;
            }
            else
            {
                _pieChart.StartAngle = angle;
            }
        }

        private string GetValueMemberPath()
        {
            return _useDataPie ? _dataPieChart.ValueMemberPath : _pieChart.ValueMemberPath;
        }

        private void SetValueMemberPath(string path)
        {
            if (_useDataPie)
            {
                _dataPieChart.ValueMemberPath = path;
            }
            else
            {
                _pieChart.ValueMemberPath = path;
            }
        }
        #endregion Property functions

        /// <summary>
        /// Brush collection of whichever chart is active; AddBrush and SetBrushes both go through
        /// it.
        /// </summary>
        private BrushCollection GetBrushes() => _useDataPie ? _dataPieChart.Brushes : _pieChart.Brushes;
    }
}
