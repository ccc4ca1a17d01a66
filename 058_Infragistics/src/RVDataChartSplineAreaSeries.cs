/*
 * Wraps a native SplineAreaSeries, a smoothed area chart on a category X axis and a numeric Y
 * axis, behind the RVDataChart series layer. The constructors hold one native object, and
 * SetupNativeElement gives it its default look and animation. GetSeriesElement exposes that object
 * so the base class can set data, highlights and title. SetBrush keeps the outline matched to the
 * fill, while SetTrendline, SetValueMemberPath and the axis setters finish the setup.
 */
using Infragistics.Reveal.Controls.Charts;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RVDataChartSplineAreaSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
    {
        /// <summary>
        /// The native series every member works on; only the constructors assign it.
        /// </summary>
        SplineAreaSeries _splineArea;

		/// <summary>
		/// The field is created before setup, because SetupNativeElement writes to it and does not
		/// read its argument.
		/// </summary>
		public RVDataChartSplineAreaSeries(string contextId) : base(contextId)
        {
            _splineArea = new SplineAreaSeries();
            SetupNativeElement(_splineArea);
        }

        /// <summary>
        /// Wraps an existing native series without applying defaults; a wrong type creates a new
        /// series before setup runs.
        /// </summary>
        public RVDataChartSplineAreaSeries(string contextId, object splineAreaSeries) : base(contextId)
        {
            if (splineAreaSeries != null && splineAreaSeries is SplineAreaSeries)
            {
                _splineArea = (SplineAreaSeries)splineAreaSeries;
            }
            else
            {
                _splineArea = new SplineAreaSeries();
                // Null is fine here because setup touches only the field assigned on the line
                // above.
                SetupNativeElement(null);
            }

        }

        public object GetNativeElement()
        {
            return _splineArea;
        }

        /// <summary>
        /// Sets the defaults: no markers, a line thickness of 1, an area fill opacity of 0.4, and
        /// the spline shape included in the range. SetIsTransitionInEnabled(true) runs before the
        /// duration is assigned, so the theme length in seconds set afterwards is the one kept.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            SetMarkerType(RVDataChartMarkerShape.None);
            _splineArea.Thickness = 1;
            SetIsTransitionInEnabled(true);
            _splineArea.TransitionInDuration = System.TimeSpan.FromSeconds(ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
            _splineArea.TransitionInMode = CategoryTransitionInMode.AccumulateBoundaryMembersInMeasuredDimensions;
            _splineArea.AreaFillOpacity = 0.4;
            _splineArea.IsSplineShapePartOfRange = true;
            // Resolution is one over twice the screen density that NativeUtility reports, so it
            // depends on the device running the chart.
            _splineArea.Resolution = 1 / (NativeUtility.Utility().GetScreenDensity() * 2);
        }

        public override object GetSeriesElement()
        {
            return _splineArea;
        }

        protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            return (DataVisualizationItemData)_splineArea.GetItemFromSeriesPixel(new System.Windows.Point(point.X, point.Y));
        }

        public object GetXAxis()
        {
            return _splineArea.XAxis;
        }

        public object GetYAxis()
        {
            return _splineArea.YAxis;
        }

        /// <summary>
        /// Base SetBrush stores the new brush first; copying it to Outline afterwards gives the
        /// edge the same colour, whereas the reverse order would copy the old brush.
        /// </summary>
        public override void SetBrush(int color)
        {
            base.SetBrush(color);
            _splineArea.Outline = _splineArea.Brush;
        }

        /// <summary>
        /// Turning transitions off zeroes the duration, and turning them on again does not restore
        /// it.
        /// </summary>
        public void SetIsTransitionInEnabled(bool enabled)
        {
            _splineArea.IsTransitionInEnabled = enabled;
            if (!enabled)
            {
                this._splineArea.TransitionInDuration = System.TimeSpan.Zero;
            }
        }

        /// <summary>
        /// Maps each dashboard trendline kind to the native kind of the same name; a value outside
        /// the listed cases leaves the current trendline unchanged.
        /// </summary>
        public void SetTrendline(DashboardTrendlineType trendlineType)
        {
            switch (trendlineType)
            {
                case DashboardTrendlineType.None:
                    _splineArea.TrendLineType = TrendLineType.None;
                    break;
                case DashboardTrendlineType.LinearFit:
                    _splineArea.TrendLineType = TrendLineType.LinearFit;
                    break;
                case DashboardTrendlineType.QuadraticFit:
                    _splineArea.TrendLineType = TrendLineType.QuadraticFit;
                    break;
                case DashboardTrendlineType.CubicFit:
                    _splineArea.TrendLineType = TrendLineType.CubicFit;
                    break;
                case DashboardTrendlineType.QuarticFit:
                    _splineArea.TrendLineType = TrendLineType.QuarticFit;
                    break;
                case DashboardTrendlineType.LogarithmicFit:
                    _splineArea.TrendLineType = TrendLineType.LogarithmicFit;
                    break;
                case DashboardTrendlineType.ExponentialFit:
                    _splineArea.TrendLineType = TrendLineType.ExponentialFit;
                    break;
                case DashboardTrendlineType.PowerLawFit:
                    _splineArea.TrendLineType = TrendLineType.PowerLawFit;
                    break;
                case DashboardTrendlineType.SimpleAverage:
                    _splineArea.TrendLineType = TrendLineType.SimpleAverage;
                    break;
                case DashboardTrendlineType.ExponentialAverage:
                    _splineArea.TrendLineType = TrendLineType.ExponentialAverage;
                    break;
                case DashboardTrendlineType.ModifiedAverage:
                    _splineArea.TrendLineType = TrendLineType.ModifiedAverage;
                    break;
                case DashboardTrendlineType.CumulativeAverage:
                    _splineArea.TrendLineType = TrendLineType.CumulativeAverage;
                    break;
                case DashboardTrendlineType.WeightedAverage:
                    _splineArea.TrendLineType = TrendLineType.WeightedAverage;
                    break;
            }
        }

        public void SetValueMemberPath(string memberPath)
        {
            _splineArea.ValueMemberPath = memberPath;
        }

        public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
        {
            // The explicit cast throws unless the wrapper's native element is a CategoryAxisBase.
            _splineArea.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();
        }

        public void SetYAxis(RVDataChartNumericYAxis yaxis)
        {
            // Likewise the Y axis wrapper's native element must be a NumericYAxis or the cast
            // throws.
            _splineArea.YAxis = (NumericYAxis)yaxis.GetNativeElement();
        }
    }
}
