/*
 * Wraps one chart control, created in the constructor, and exposes its settings as plain values:
 * colors as ints, chart enums mapped one-to-one to the RV-prefixed enums, and rectangles as
 * NativeRect. The constructor subscribes to the chart's plot-area mouse events, window-rectangle
 * changes and series clicks, and forwards them to optional caller-supplied delegate blocks for
 * click, hover, leave and zoom change. Selection moves between the chart's ChartSelection entries
 * and RVDataChartSelectionItem wrappers held in CPList. Axes and series come in as
 * IRVDataVisualizationNativeElement and are unwrapped with GetNativeElement. Several helpers read
 * the first series to turn pixels into data or screen coordinates. A flag set on mouse-up and
 * cleared on leave suppresses the leave callback that follows a button release.
 */
using System;
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus;
using Infragistics.ReportPlus.CPWrapper;
using Infragistics.ReportPlus.DashboardLayout;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics
{
    #region RVDataChartNative
    /// <summary>
    /// Acts as a view: the chart is added as a subview and sized to fill this view in SizeChanged,
    /// so callers drive the chart only through this class's members.
    /// </summary>
    public class RVDataChartNative : CPViewBase
    {
        /// <summary>
        /// Created once in the constructor and never replaced, so every property below reads and
        /// writes this same instance; it is protected so derived views can reach the chart
        /// directly.
        /// </summary>
        protected Reveal.Controls.Charts.XamDataChart _dataChart;
        /// <summary>
        /// Delegate blocks stay null until a caller sets them; each event method below checks for
        /// null before invoking, so an unset block just means no callback.
        /// </summary>
        private PointExecutionBlock _plotAreaClicked;
        private PointExecutionBlock _plotAreaOver;
        private ExecutionBlock _plotAreaLeave;
        /// <summary>
        /// Set true on every left-button release in the plot area and cleared by the next plot-area
        /// leave; this is what lets PlotAreaMouseLeave skip the leave callback right after a
        /// release.
        /// </summary>
        private bool _handledMouseUp;

        /// <summary>
        /// Reading requires Background to be a SolidColorBrush, which the setter below ensures;
        /// colors pass through NativeColorUtility in both directions as a packed int.
        /// </summary>
        public int BackgroundColor { get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)(_dataChart.Background)).Color);}
            set { _dataChart.Background = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); } } 

        protected object DataChartElement { get { return _dataChart; } }

        public RVDataChartInteractionState DefaultInteraction
        {
            get
            {
                // Chart values not listed fall through the default label to None, so the getter
                // always returns one of the four RV values.
                InteractionState state = _dataChart.DefaultInteraction;
                switch (state)
                {
                    default:
                    case InteractionState.None:
                        return RVDataChartInteractionState.None;
                    case InteractionState.DragPan:
                        return RVDataChartInteractionState.DragPan;
                    case InteractionState.DragZoom:
                        return RVDataChartInteractionState.DragZoom;
                    case InteractionState.Auto:
                        return RVDataChartInteractionState.Auto;
                }
            }
            set
            {
                // A value outside the four listed cases matches no branch and leaves the chart's
                // current interaction unchanged.
                switch (value)
                {
                    case RVDataChartInteractionState.None:
                        _dataChart.DefaultInteraction = InteractionState.None;
                        break;
                    case RVDataChartInteractionState.DragPan:
                        _dataChart.DefaultInteraction = InteractionState.DragPan;
                        break;
                    case RVDataChartInteractionState.DragZoom:
                        _dataChart.DefaultInteraction = InteractionState.DragZoom;
                        break;
                    case RVDataChartInteractionState.Auto:
                        _dataChart.DefaultInteraction = InteractionState.Auto;
                        break;
                }
            }
        }

        public System.Windows.Media.FontFamily FontFamily
        {
            get
            {
                return _dataChart.FontFamily;
            }
            set
            {
                _dataChart.FontFamily = value;
            }
        }

        public double FontSize
        {
            get
            {
                return _dataChart.FontSize;
            }
            set
            {
                _dataChart.FontSize = value;
            }
        }

        public int ForegroundColor { get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)(_dataChart.Foreground)).Color); }
            set { _dataChart.Foreground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); } }

        public RVDataChartSeriesHighlightingMode HighlightingMode
        {
            get
            {
                // Any chart mode not listed here reads back as None through the default label.
                SeriesHighlightingMode mode = _dataChart.HighlightingMode;
                switch (mode)
                {
                    default:
                    case SeriesHighlightingMode.None:
                        return RVDataChartSeriesHighlightingMode.None;
                    case SeriesHighlightingMode.Brighten:
                        return RVDataChartSeriesHighlightingMode.Brighten;
                    case SeriesHighlightingMode.BrightenSpecific:
                        return RVDataChartSeriesHighlightingMode.BrightenSpecific;
                    case SeriesHighlightingMode.FadeOthersSpecific:
                        return RVDataChartSeriesHighlightingMode.FadeOthersSpecific;
                    case SeriesHighlightingMode.FadeOthers:
                        return RVDataChartSeriesHighlightingMode.FadeOthers;
                    case SeriesHighlightingMode.Auto:
                        return RVDataChartSeriesHighlightingMode.Auto;
                }
            }
            set
            {
                // Unlisted values leave the chart's highlighting mode untouched rather than
                // resetting it.
                switch (value)
                {
                    case RVDataChartSeriesHighlightingMode.Auto:
                        _dataChart.HighlightingMode = SeriesHighlightingMode.Auto;
                        break;
                    case RVDataChartSeriesHighlightingMode.None:
                        _dataChart.HighlightingMode = SeriesHighlightingMode.None;
                        break;
                    case RVDataChartSeriesHighlightingMode.BrightenSpecific:
                        _dataChart.HighlightingMode = SeriesHighlightingMode.BrightenSpecific;
                        break;
                    case RVDataChartSeriesHighlightingMode.Brighten:
                        _dataChart.HighlightingMode = SeriesHighlightingMode.Brighten;
                        break;
                    case RVDataChartSeriesHighlightingMode.FadeOthersSpecific:
                        _dataChart.HighlightingMode = SeriesHighlightingMode.FadeOthersSpecific;
                        break;
                    case RVDataChartSeriesHighlightingMode.FadeOthers:
                        _dataChart.HighlightingMode = SeriesHighlightingMode.FadeOthers;
                        break;
                }
            }
        }

        /// <summary>
        /// Like BackgroundColor, the getter needs the fill to be a SolidColorBrush, which holds
        /// once the setter has been used.
        /// </summary>
        public int HorizontalViewScrollbarFill { get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)(_dataChart.HorizontalViewScrollbarFill)).Color); }
            set { _dataChart.HorizontalViewScrollbarFill = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); } }

        public RVDataChartScrollbarMode HorizontalViewScrollbarMode
        {
            get
            {
                // Unknown chart scrollbar modes read back as None via the default label.
                SeriesViewerScrollbarMode mode = _dataChart.HorizontalViewScrollbarMode;
                switch (mode)
                {
                    default:
                    case SeriesViewerScrollbarMode.None:
                        return RVDataChartScrollbarMode.None;
                    case SeriesViewerScrollbarMode.Fading:
                        return RVDataChartScrollbarMode.Fading;
                    case SeriesViewerScrollbarMode.FadeToLine:
                        return RVDataChartScrollbarMode.FadeToLine;
                    case SeriesViewerScrollbarMode.Persistent:
                        return RVDataChartScrollbarMode.Persistent;
                }
            }
            set
            {
                switch (value)
                {
                    case RVDataChartScrollbarMode.None:
                        _dataChart.HorizontalViewScrollbarMode = SeriesViewerScrollbarMode.None;
                        break;
                    case RVDataChartScrollbarMode.Fading:
                        _dataChart.HorizontalViewScrollbarMode = SeriesViewerScrollbarMode.Fading;
                        break;
                    case RVDataChartScrollbarMode.FadeToLine:
                        _dataChart.HorizontalViewScrollbarMode = SeriesViewerScrollbarMode.FadeToLine;
                        break;
                    case RVDataChartScrollbarMode.Persistent:
                        _dataChart.HorizontalViewScrollbarMode = SeriesViewerScrollbarMode.Persistent;
                        break;
                }
            }
        }

        public bool IsHorizontalZoomEnabled
        {
            get
            {
                return _dataChart.IsHorizontalZoomEnabled;
            }
            set
            {
                _dataChart.IsHorizontalZoomEnabled = value;
            }
        }

        /// <summary>
        /// Exposes the chart's disabled flag inverted, so true here means
        /// IsSurfaceInteractionDisabled is false.
        /// </summary>
        public bool IsInteractionEnabled { get { return !_dataChart.IsSurfaceInteractionDisabled; }
            set { _dataChart.IsSurfaceInteractionDisabled = !value; } } 

        public bool IsVerticalZoomEnabled
        {
            get
            {
                return _dataChart.IsVerticalZoomEnabled;
            }
            set
            {
                _dataChart.IsVerticalZoomEnabled = value;
            }
        }

        public bool IsWindowSyncedToVisibleRange
        {
            get
            {
                return _dataChart.IsWindowSyncedToVisibleRange;
            }
            set
            {
                // ResetZoom runs before the flag changes, so every assignment, even one that
                // repeats the current value, also performs that reset.
                _dataChart.ResetZoom();
                _dataChart.IsWindowSyncedToVisibleRange = value;
            }
        }

        public IRVDataVisualizationNativeElement Legend
        {
            set
            {
                // Write-only: null detaches any legend, otherwise the wrapper is unwrapped and
                // cast to LegendBase, which throws if the native element is another type.
                if (value == null)
                    _dataChart.Legend = null;
                else
                    _dataChart.Legend = (Reveal.Controls.Charts.LegendBase)value.GetNativeElement();
            }
        }

        public RVDataChartLegendHighlightingMode LegendHighlightingMode
        {
            get
            {
                // Unknown legend modes read back as None through the default label.
                LegendHighlightingMode mode = _dataChart.LegendHighlightingMode;
                switch (mode)
                {
                    case LegendHighlightingMode.Auto:
                        return RVDataChartLegendHighlightingMode.Auto;
                    default:
                    case LegendHighlightingMode.None:
                        return RVDataChartLegendHighlightingMode.None;
                    case LegendHighlightingMode.MatchSeries:
                        return RVDataChartLegendHighlightingMode.MatchSeries;
                }
            }
            set
            {
                switch (value)
                {
                    case RVDataChartLegendHighlightingMode.Auto:
                        _dataChart.LegendHighlightingMode = LegendHighlightingMode.Auto;
                        break;
                    case RVDataChartLegendHighlightingMode.None:
                        _dataChart.LegendHighlightingMode = LegendHighlightingMode.None;
                        break;
                    case RVDataChartLegendHighlightingMode.MatchSeries:
                        _dataChart.LegendHighlightingMode = LegendHighlightingMode.MatchSeries;
                        break;
                }
            }
        }

        public int PlotAreaBackground { get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)(_dataChart.PlotAreaBackground)).Color); }
            set { _dataChart.PlotAreaBackground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); } } 

        public Reveal.Controls.NativeRect PlotAreaMargin
        {
            get
            {
                // Packs a Thickness into a NativeRect slot for slot: X=Left, Y=Top, Width=Right,
                // Height=Bottom. For example, Left 10, Top 5, Right 20, Bottom 0 gives
                // NativeRect(10, 5, 20, 0), and the setter unpacks it the same way, so the two
                // stay symmetric.
                return new Reveal.Controls.NativeRect((float)_dataChart.PlotAreaMargin.Left, (float)_dataChart.PlotAreaMargin.Top, (float)_dataChart.PlotAreaMargin.Right, (float)_dataChart.PlotAreaMargin.Bottom);
            }
            set
            {
                _dataChart.PlotAreaMargin = new Thickness(value.X,value.Y,value.Width,value.Height);
            }
        }

        public double PlotAreaMinHeight
        {
            get
            {
                return _dataChart.PlotAreaMinHeight;
            }
            set
            {
                _dataChart.PlotAreaMinHeight = value;
            }
        }

        public double PlotAreaMinWidth
        {
            get
            {
                return _dataChart.PlotAreaMinWidth;
            }
            set
            {
                _dataChart.PlotAreaMinWidth = value;
            }
        }
        /// <summary>
        /// Invoked from PlotAreaMouseLeftButtonUp with plot-area coordinates, and only when the
        /// release did not end a pan or zoom.
        /// </summary>
        public PointExecutionBlock PlotAreaClickedHandler
        {
            get
            {
                return _plotAreaClicked;
            }
            set
            {
                _plotAreaClicked = value;
            }
        }
        /// <summary>
        /// Invoked from PlotAreaMouseLeave, but skipped for the leave that comes right after a
        /// button release.
        /// </summary>
        public ExecutionBlock PlotAreaLeaveHandler
        {
            get
            {
                return _plotAreaLeave;
            }
            set
            {
                _plotAreaLeave = value;
            }
        }
        /// <summary>
        /// Invoked from PlotAreaMouseOver with plot-area coordinates, and not while a manipulation
        /// is in progress.
        /// </summary>
        public PointExecutionBlock PlotAreaOverHandler
        {
            get
            {
                return _plotAreaOver;
            }
            set
            {
                _plotAreaOver = value;
            }
        }
        /// <summary>
        /// GetSeries and GetScatterLocation use this count to guard their index access.
        /// </summary>
        public int SeriesCount
        {
            get
            {
                return _dataChart.Series.Count;
            }
        }

        public bool ShouldAutoExpandMarginForInitialLabels
        {
            get
            {
                return _dataChart.ShouldAutoExpandMarginForInitialLabels;
            }
            set
            {
                _dataChart.ShouldAutoExpandMarginForInitialLabels = value;
            }
        }

        public bool ShouldEnableLabelRotation
        {
            get
            {
                return _dataChart.ShouldConsiderAutoRotationForInitialLabels;
            }
            set
            {
                // Turning rotation on also switches the auto margin and angle update mode to
                // SizeChangingAndZoom, and turning it off sets the mode to None, so the two
                // settings always move together.
                _dataChart.ShouldConsiderAutoRotationForInitialLabels = value;
                _dataChart.AutoMarginAndAngleUpdateMode = value ? Reveal.Controls.Charts.AutoMarginsAndAngleUpdateMode.SizeChangingAndZoom : Reveal.Controls.Charts.AutoMarginsAndAngleUpdateMode.None;
                // Recalculates at once so the new rotation setting affects the labels already
                // shown, not just those laid out after the next size or zoom change.
                _dataChart.RecalculateMarginAutoExpansion();
            }
        }

        public bool ShouldPanOnMaximumZoom
        {
            get
            {
                return _dataChart.ShouldPanOnMaximumZoom;
            }
            set
            {
                _dataChart.ShouldPanOnMaximumZoom = value;
            }
        }

        /// <summary>
        /// Reads true only for NearestItems; setting false writes FullSeries, so any other behavior
        /// the chart had reads back as false.
        /// </summary>
        public bool UseNearestItemsHighlightingBehavior { get { return _dataChart.HighlightingBehavior == SeriesHighlightingBehavior.NearestItems; }
            set { if (value) _dataChart.HighlightingBehavior = SeriesHighlightingBehavior.NearestItems; else _dataChart.HighlightingBehavior = SeriesHighlightingBehavior.FullSeries; } } 

        public int VerticalViewScrollbarFill { get { return NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)(_dataChart.VerticalViewScrollbarFill)).Color); }
            set { _dataChart.VerticalViewScrollbarFill = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(value)); } } 

        public RVDataChartScrollbarMode VerticalViewScrollbarMode
        {
            get
            {
                SeriesViewerScrollbarMode mode = _dataChart.VerticalViewScrollbarMode;
                switch (mode)
                {
                    default:
                    case SeriesViewerScrollbarMode.None:
                        return RVDataChartScrollbarMode.None;
                    case SeriesViewerScrollbarMode.Fading:
                        return RVDataChartScrollbarMode.Fading;
                    case SeriesViewerScrollbarMode.FadeToLine:
                        return RVDataChartScrollbarMode.FadeToLine;
                    case SeriesViewerScrollbarMode.Persistent:
                        return RVDataChartScrollbarMode.Persistent;
                }
            }
            set
            {
                switch (value)
                {
                    case RVDataChartScrollbarMode.None:
                        _dataChart.VerticalViewScrollbarMode = SeriesViewerScrollbarMode.None;
                        break;
                    case RVDataChartScrollbarMode.Fading:
                        _dataChart.VerticalViewScrollbarMode = SeriesViewerScrollbarMode.Fading;
                        break;
                    case RVDataChartScrollbarMode.FadeToLine:
                        _dataChart.VerticalViewScrollbarMode = SeriesViewerScrollbarMode.FadeToLine;
                        break;
                    case RVDataChartScrollbarMode.Persistent:
                        _dataChart.VerticalViewScrollbarMode = SeriesViewerScrollbarMode.Persistent;
                        break;
                }
            }
        }

        /// <summary>
        /// Read-only; the chart's double-precision viewport is narrowed to float for NativeRect.
        /// </summary>
        public Reveal.Controls.NativeRect ViewportRect { get { return new Reveal.Controls.NativeRect((float)_dataChart.ViewportRect.X, (float)_dataChart.ViewportRect.Y, (float)_dataChart.ViewportRect.Width, (float)_dataChart.ViewportRect.Height); } }

        public Reveal.Controls.NativeRect WindowRect
        {
            get
            {
                // WindowRect is converted between float NativeRect and double Rect in both
                // directions; a value read and written back can lose precision in the float step.
                return new NativeRect((float)_dataChart.WindowRect.X, (float)_dataChart.WindowRect.Y, (float)_dataChart.WindowRect.Width, (float)_dataChart.WindowRect.Height);
            }
            set
            {
                _dataChart.WindowRect = new System.Windows.Rect((double)value.X, (double)value.Y, (double)value.Width, (double)value.Height);
            }
        }

        public double WindowRectMinWidth
        {
            get
            {
                return _dataChart.WindowRectMinWidth;
            }
            set
            {
                _dataChart.WindowRectMinWidth = value;
            }
        }

        /// <summary>
        /// Called from ZoomChanged with the chart's actual window position and scale, not with the
        /// rectangle from the event.
        /// </summary>
        public ObjectBlock ZoomChangedHandler { get; set; }

        /// <summary>
        /// Creates the chart, wires every event before the chart joins the view tree, and then adds
        /// it as a subview, so no event raised after it becomes visible is missed.
        /// </summary>
        public RVDataChartNative(string contextId) : base(contextId)
        {
            _dataChart = new Reveal.Controls.Charts.XamDataChart();
            _dataChart.PlotAreaMouseLeftButtonUp += new PlotAreaMouseButtonEventHandler(this.PlotAreaMouseLeftButtonUp);
            _dataChart.PlotAreaMouseOver += new PlotAreaMouseEventHandler(this.PlotAreaMouseOver);
            _dataChart.PlotAreaMouseLeave += new PlotAreaMouseEventHandler(this.PlotAreaMouseLeave);
            _dataChart.WindowRectChanged += new Reveal.RectChangedEventHandler(this.ZoomChanged);
            _dataChart.SeriesClick += new DataChartMouseButtonEventHandler(SeriesClicked);

            AddSubview(_dataChart);
        }
      

        private void SeriesClicked(object sender, DataChartMouseButtonEventArgs e)
        {
            // Cancels the selection change a series click would make, so the selected items change
            // only through the Add, Delete and Clear selection methods below.
            e.CancelSelection = true;
        }


        /// <summary>
        /// Builds a new CPList on each call; each wrapper keeps the ChartSelection as its native
        /// object so DeleteSelectedSeriesItemNative can later find and remove the same entry.
        /// </summary>
        public CPList GetSelectedSeriesItemsNative()
        {
            CPList items = new CPList();

            for (int i = 0; i < _dataChart.SelectedSeriesItems.Count; i++)
            {
                ChartSelection item = _dataChart.SelectedSeriesItems[i];               
                // The wrapper is built before the null check, but it is added only when Item is
                // non-null, so the list can be shorter than SelectedSeriesItems.
                RVDataChartSelectionItem newItem = new RVDataChartSelectionItem(item.Item, item.Series, item);
                if (item.Item != null)
                {
                    items.Add(newItem);
                }
            }
            
            return items;
        }

        /// <summary>
        /// Each entry must be an RVDataChartSelectionItem whose NativeObject is a ChartSelection,
        /// such as those returned by GetSelectedSeriesItemsNative; any other entry makes a cast
        /// throw.
        /// </summary>
        public void DeleteSelectedSeriesItemNative(CPList itemsToRemove)
        {
            for (int i = 0; i < itemsToRemove.Count; i++)
            {
                _dataChart.SelectedSeriesItems.Remove((ChartSelection)(((RVDataChartSelectionItem)itemsToRemove[i]).NativeObject));
            }
        }

        /// <summary>
        /// The index must be within Series, and the series' ItemsSource must be a CPList for the
        /// cast to succeed.
        /// </summary>
        public CPList GetSeriesDataSourceNative(int index)
        {
            return (CPList)_dataChart.Series[index].ItemsSource;
        }

        /// <summary>
        /// Creates a fresh ChartSelection from the wrapper's item and series, casting Series to the
        /// chart's Series type; the matcher is given Index -1.
        /// </summary>
        public void AddSelectedSeriesItemNative(RVDataChartSelectionItem selectionItem)
        {
            Reveal.Controls.Charts.ChartSelection ss = new Reveal.Controls.Charts.ChartSelection();
            ss.Item = selectionItem.Item;
            ss.Series = (Reveal.Controls.Charts.Series)selectionItem.Series;
            ss.Matcher = new Reveal.Controls.Charts.SeriesMatcher
            {
                Index = -1
            };

            _dataChart.SelectedSeriesItems.Add(ss);
        }

        public void ClearSelectedSeriesItemsNative()
        {
            _dataChart.SelectedSeriesItems.Clear();
        }

        /// <summary>
        /// The event arguments are not read; the position and scale come straight from the chart's
        /// actual window values when the rectangle changes.
        /// </summary>
        void ZoomChanged(object sender, RectChangedEventArgs e)
        {
            if (ZoomChangedHandler != null)
            {
                var zoomPosAndScale = new RVDataChartZoomPositionAndScale(_dataChart.ActualWindowPositionHorizontal, _dataChart.ActualWindowPositionVertical, _dataChart.ActualWindowScaleHorizontal, _dataChart.ActualWindowScaleVertical);
                ZoomChangedHandler(zoomPosAndScale);
            }
        }
        /// <summary>
        /// Hover is forwarded only outside manipulation, so dragging to pan or zoom does not
        /// produce hover callbacks.
        /// </summary>
        void PlotAreaMouseOver(object sender, PlotAreaMouseEventArgs e)
        {
            if (_plotAreaOver != null &&
                !e.IsDuringManipulation)
            {
                _plotAreaOver(e.PlotAreaPosition.X, e.PlotAreaPosition.Y);
            }
        }
        /// <summary>
        /// After a release sets _handledMouseUp, the next leave skips the callback and clears the
        /// flag. For example, click then leave gives no leave callback, and a later leave fires
        /// normally.
        /// </summary>
        void PlotAreaMouseLeave(object sender, PlotAreaMouseEventArgs e)
        {
            if (_plotAreaLeave != null &&
                !e.IsDuringManipulation && !_handledMouseUp)
            {
                _plotAreaLeave();
            }
            // The flag is cleared even when no leave block is set, so a stale release never
            // suppresses a later leave.
            if (_handledMouseUp)
            {
                _handledMouseUp = false;
            }
        }
        void PlotAreaMouseLeftButtonUp(object sender, PlotAreaMouseButtonEventArgs e)
        {
            // Set before the manipulation check, so releasing after a drag also suppresses the
            // next leave callback, even though no click is reported.
            _handledMouseUp = true;
            if (_plotAreaClicked != null && !e.ManipulationOccurred)
            {
                _plotAreaClicked(e.PlotAreaPosition.X, e.PlotAreaPosition.Y);
            }
        }

        /// <summary>
        /// Public entry to the same recalculation that ShouldEnableLabelRotation triggers, for
        /// callers that change labels or axes afterwards.
        /// </summary>
        public void CalculateMarginAutoExpansion()
        {
            _dataChart.RecalculateMarginAutoExpansion();
        }

        /// <summary>
        /// Only the axis wrapper is used; it is unwrapped and cast to Axis, which throws if the
        /// native element is not an axis.
        /// </summary>
        public void AddAxis(DashboardChartType chartType, IRVDataVisualizationNativeElement axis)
        {
            _dataChart.Axes.Add((Axis)axis.GetNativeElement());
        }

        /// <summary>
        /// Unwraps the series and casts it to the chart's Series type before adding it; series
        /// index order follows the order of calls.
        /// </summary>
        public void AddSeries(IRVDataVisualizationNativeElement series)
        {
            _dataChart.Series.Add((Series)series.GetNativeElement());
        }

        public void ClearAxes()
        {
            _dataChart.Axes.Clear();
        }

        public void ClearSeries()
        {
            _dataChart.Series.Clear();
        }

        public void Flush()
        {
            _dataChart.Flush();
        }

        /// <summary>
        /// Converts a pixel to data values by inverting the first series' numeric X and Y axes
        /// against the current window, using the series' actual size as a plot area placed at the
        /// origin and each axis's inversion setting.
        /// </summary>
        public Reveal.Controls.NativePoint GetScatterLocation(Reveal.Controls.NativePoint pixel)
        {
            // With no series there is nothing to convert against, so (0, 0) is returned; callers
            // cannot tell this apart from a real origin result.
            if (SeriesCount < 1)
            {
                return new NativePoint(0, 0);
            }
            
            ScatterBase scatterBase = _dataChart.Series[0] as ScatterBase;
            Rect plotArea = new Rect(0, 0, scatterBase.ActualWidth, scatterBase.ActualHeight);
            Rect window = _dataChart.WindowRect;


            NumericXAxis xAxis = scatterBase.XAxis;
            NumericYAxis yAxis = scatterBase.YAxis;
            ScalerParams scalerParamsX = new ScalerParams(window, plotArea, xAxis.IsInverted);
            ScalerParams scalerParamsY = new ScalerParams(window, plotArea, yAxis.IsInverted);
            
            double x = xAxis.GetUnscaledValue(pixel.X, scalerParamsX);
            double y = yAxis.GetUnscaledValue(pixel.Y, scalerParamsY);

            return new Reveal.Controls.NativePoint((float)x, (float)y);
        }

        public object GetSeries(int index)
        {
            // Indexes past the end return null instead of throwing.
            if (index > SeriesCount - 1)
                return null;
            else
                return _dataChart.Series[index];
        }

        /// <summary>
        /// Tests run in order and the first match wins, so a series type that matches more than one
        /// test gets the earlier result; any type not listed falls back to ColumnChart.
        /// </summary>
        public VisualizationType GetSeriesVisualizationType(object series)
        {
            if (series is AreaSeries)
            {
                return VisualizationType.AreaChart;
            }
            else if (series is BarSeries)
            {
                return VisualizationType.BarChart;
            }
            else if (series is BubbleSeries)
            {
                return VisualizationType.BubbleChart;
            }
            else if (series is ColumnSeries)
            {
                return VisualizationType.ColumnChart;
            }
            else if (series is FinancialPriceSeries)
            {
                FinancialPriceSeries fps = series as FinancialPriceSeries;

                // A price series reports CandlestickChart only for the Candlestick display type;
                // every other display type is reported as OHLC_Chart.
                return fps.DisplayType == PriceDisplayType.Candlestick ? VisualizationType.CandlestickChart : VisualizationType.OHLC_Chart;
            }
            else if (series is LineSeries)
            {
                return VisualizationType.LineChart;
            }
            else if (series is StackedAreaSeries || series is Stacked100AreaSeries)
            {
                return VisualizationType.StackedAreaChart;
            }
            else if (series is StackedBarSeries || series is Stacked100BarSeries)
            {
                return VisualizationType.StackedBarChart;
            }
            else if (series is StackedColumnSeries || series is Stacked100ColumnSeries)
            {
                return VisualizationType.StackedColumnChart;
            }
            else if (series is SplineSeries)
            {
                return VisualizationType.SplineChart;
            }
            else if (series is SplineAreaSeries)
            {
                return VisualizationType.SplineAreaChart;
            }
            else if (series is StepAreaSeries)
            {
                return VisualizationType.StepAreaChart;
            }
            else if (series is StepLineSeries)
            {
                return VisualizationType.StepLineChart;
            }
            else if (series is RadialLineSeries)
            {
                return VisualizationType.RadialLineChart;
            }

            return VisualizationType.ColumnChart;
        }

        public Reveal.Controls.NativePoint GetSeriesValuePosition(object series, double x, double y)
        {
            // Handles both ordinary series and stacked fragments, calling
            // GetSeriesValuePositionFromSeriesPixel with the same false and true flags in both
            // branches.
            Point position = series is Series ? (series as Series).GetSeriesValuePositionFromSeriesPixel(new Point { X = x, Y = y }, false, true) :
                (series as StackedFragmentSeries).GetSeriesValuePositionFromSeriesPixel(new Point { X = x, Y = y }, false, true);

            return new NativePoint((float)position.X, (float)position.Y);
        }

        public bool IsPointSeries(object series)
        {
            return series is PointSeries;
        }

        public bool IsRangeAreaSeries(object series)
        {
            return series is RangeAreaSeries;
        }

        public bool IsSeriesAnnotationLayer(object series)
        {
            // Both annotation layers and value overlays count as annotation layers here.
            return series is AnnotationLayer || series is ValueOverlay;
        }

        public void SetCrosshairPoint(Reveal.Controls.NativePoint point, bool clearPosition)
        {
        }

        public override void SizeChanged(double w, double h)
        {
            // The base handles its own sizing first; the chart is then measured to fill the whole
            // new size from the top-left corner.
            base.SizeChanged(w, h);
            MeasureView(_dataChart, 0, 0, w, h);
        }

        internal NativePoint GetPlotAreaOrigin()
        {
            // Adds this view's offset within its parent to the first series' offset within the
            // chart, giving the plot-area origin in the parent's coordinates; at least one series
            // must exist.
            Point outerOrigin = TransformToVisual(this.Parent).Transform(_zero);
            Point innerOrigin = (_dataChart.Series[0]).TransformToVisual(_dataChart).Transform(_zero);


            return new NativePoint((float)outerOrigin.X + (float)innerOrigin.X, (float)outerOrigin.Y + (float)innerOrigin.Y);
        }

        public void PinAnnotationLayerToPoint(double x, double y)
        {
            Point position = new Point(x, y);

            foreach (Series ds in _dataChart.Series)
            {
                // Only the first series flagged as an annotation crosshair layer is moved, because
                // the loop breaks after it; the pixel is turned into a world position by that
                // series.
                if (ds.IsAnnotationCrosshairLayer)
                {
                    (ds as AnnotationLayer).CursorPosition = ds.ToWorldPosition(position);
                    break;
                }
            }
        }

        public void UnpinAnnotationLayer()
        {
            // Returns early when there is no chart; otherwise it reuses the pin path, passing NaN
            // for both coordinates.
            if (_dataChart == null)
                return;

            PinAnnotationLayerToPoint(double.NaN, double.NaN);
        }

        public void AllowMultipleSelectionNative(bool allow)
        {
            // true selects MultipleItem and false selects Single; SeriesClicked still cancels
            // click-driven selection in either mode.
            _dataChart.SelectionMode = allow? SeriesSelectionMode.MultipleItem: SeriesSelectionMode.Single;
        }

        /// <summary>
        /// A shared origin point passed to the transforms in GetPlotAreaOrigin.
        /// </summary>
        static readonly Point _zero = new Point(0, 0);
    }

    #endregion

}
