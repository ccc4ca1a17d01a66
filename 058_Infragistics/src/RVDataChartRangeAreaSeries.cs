/*
 * Wraps a native RangeAreaSeries, which fills the band between a low and a high value for each
 * category, plotted on a category X axis and a numeric Y axis. GetSeriesElement exposes the native
 * object so the base class can set data, highlights and title. SetLowValueMemberPath and
 * SetHighValueMemberPath name the two data columns, and SetBrush keeps the outline in step with
 * the fill.
 */
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics
{
    public class RVDataChartRangeAreaSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
    {
        /// <summary>
        /// The native series every member works on; only the constructors assign it.
        /// </summary>
        RangeAreaSeries _areaSeries;

		public RVDataChartRangeAreaSeries(string contextId) : base(contextId)
        {
            _areaSeries = new RangeAreaSeries();
            SetupNativeElement(_areaSeries);
        }

        /// <summary>
        /// Wraps an existing native series without re-applying defaults; any other object gets
        /// a new native series with defaults applied.
        /// </summary>
        public RVDataChartRangeAreaSeries(string contextId, object areaSeries) : base(contextId)
        {
            if (areaSeries != null && areaSeries is RangeAreaSeries)
            {
                _areaSeries = (RangeAreaSeries)areaSeries;
            }
            else
            {
                _areaSeries = new RangeAreaSeries();
                SetupNativeElement(_areaSeries);
            }

        }

        public object GetNativeElement()
        {
            return _areaSeries;
        }

        /// <summary>
        /// Defaults: no markers, transitions on with a theme length in seconds, and the
        /// AccumulateBoundaryMembersInMeasuredDimensions entry mode.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            SetMarkerType(RVDataChartMarkerShape.None);
            SetIsTransitionInEnabled(true);
            _areaSeries.TransitionInDuration = System.TimeSpan.FromSeconds(ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
            _areaSeries.TransitionInMode = CategoryTransitionInMode.AccumulateBoundaryMembersInMeasuredDimensions;
        }

        public override object GetSeriesElement()
        {
            return _areaSeries;
        }

        protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            return (DataVisualizationItemData)_areaSeries.GetItemFromSeriesPixel(new System.Windows.Point(point.X, point.Y));
        }

        public object GetXAxis()
        {
            return _areaSeries.XAxis;
        }

        public object GetYAxis()
        {
            return _areaSeries.YAxis;
        }

        /// <summary>
        /// Base SetBrush must run first: it stores the new brush on the native series, and only
        /// then is that same brush copied to Outline, so edge and fill share one colour. In reverse
        /// order Outline would take the previous brush.
        /// </summary>
        public override void SetBrush(int color)
        {
            base.SetBrush(color);
            _areaSeries.Outline = _areaSeries.Brush;
        }

        /// <summary>
        /// Disabling also zeroes the duration; enabling again does not restore it, so the length
        /// stays zero until TransitionInDuration is assigned anew, as SetupNativeElement does.
        /// </summary>
        public void SetIsTransitionInEnabled(bool enabled)
        {
            this._areaSeries.IsTransitionInEnabled = enabled;
            if (!enabled)
            {
                this._areaSeries.TransitionInDuration = System.TimeSpan.Zero;
            }
        }

        public void SetLowValueMemberPath(string memberPath)
        {
            _areaSeries.LowMemberPath = memberPath;
        }

        public void SetHighValueMemberPath(string memberPath)
        {
            _areaSeries.HighMemberPath = memberPath;
        }

        /// <summary>
        /// Any CategoryAxisBase is accepted from the wrapper; other native types make the cast
        /// throw.
        /// </summary>
        public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
        {
            _areaSeries.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();
        }

        public void SetYAxis(RVDataChartNumericYAxis yaxis)
        {
            _areaSeries.YAxis = (NumericYAxis)yaxis.GetNativeElement();
        }
    }
}
