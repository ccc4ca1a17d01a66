/*
 * Wraps a chart library AreaSeries and passes dashboard settings on to it: trendline type, value
 * member path, axes, brush and entry animation. The area is built by this class or adopted from
 * the caller, and GetNativeElement and GetSeriesElement both hand that same instance back. Its X
 * axis must be a category axis and its Y axis numeric. The series begins with no markers, a
 * fade-in entry animation whose length comes from the theme of the context, and a partly
 * transparent fill.
 */
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DashboardModel = Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RVDataChartAreaSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
    {
        /// <summary>
        /// The native series that every setter writes to, assigned once in a constructor.
        /// </summary>
        Infragistics.Reveal.Controls.Charts.AreaSeries _areaSeries = null;

        public RVDataChartAreaSeries(string contextId)
            : base(contextId)
        {
            _areaSeries = new Infragistics.Reveal.Controls.Charts.AreaSeries();
            SetupNativeElement(_areaSeries);
        }

        /// <summary>
        /// An existing AreaSeries passed in is adopted as it is, without the default setup. Null or
        /// any other type falls back to a new series with the default setup.
        /// </summary>
        public RVDataChartAreaSeries(string contextId, object areaSeries)
            : base(contextId)
        {
            if ((areaSeries != null) && (areaSeries is Infragistics.Reveal.Controls.Charts.AreaSeries))
                _areaSeries = (Infragistics.Reveal.Controls.Charts.AreaSeries)areaSeries;
            else
            {
                _areaSeries = new Infragistics.Reveal.Controls.Charts.AreaSeries();
                SetupNativeElement(null);
            }
        }

        public object GetNativeElement()
        {
            return _areaSeries;
        }

        /// <summary>
        /// The argument is not read, because setup always works on _areaSeries. Animation is
        /// switched on first and only then given the theme duration, since turning it off is what
        /// zeroes the duration.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            // the *MarkerType* is expected to be default = *None* at this point
            SetMarkerType(RVDataChartMarkerShape.None);
            SetIsTransitionInEnabled(true);
            _areaSeries.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
            // The two flag values are ORed as bytes and cast back, so the series both shows all
            // points at once and fades in.
            _areaSeries.TransitionInMode = (CategoryTransitionInMode)((byte)CategoryTransitionInMode.AllAtOnce | (byte)CategoryTransitionInMode.FadeIn);
            // The fill is drawn at 40% opacity.
            _areaSeries.AreaFillOpacity = 0.4;
        }

        public override object GetSeriesElement()
        {
            return _areaSeries;
        }

        protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            // Hit-tests a pixel on the series. The item is cast through object to the item-data
            // type, and an item of any other type makes that cast throw.
            return (DataVisualizationItemData)(object)_areaSeries.GetItemFromSeriesPixel(new Point(point.X, point.Y));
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
        /// The outline copies whatever Brush holds after base.SetBrush runs, so the edge of the
        /// area is drawn in the same color as its fill.
        /// </summary>
        public override void SetBrush(int color)
        {
            base.SetBrush(color);
            _areaSeries.Outline = _areaSeries.Brush;
        }

        /// <summary>
        /// Turning animation off also sets the duration to zero. Turning it back on keeps the zero,
        /// so the duration has to be set again, as SetupNativeElement does.
        /// </summary>
        public void SetIsTransitionInEnabled(bool enabled)
        {
            _areaSeries.IsTransitionInEnabled = enabled;
            if (!enabled)
            {
                _areaSeries.TransitionInDuration = TimeSpan.Zero;
            }
        }

        /// <summary>
        /// Maps each dashboard trendline type onto the chart type of the same name. A value not
        /// listed here leaves the current trendline as it was.
        /// </summary>
        public void SetTrendline(DashboardModel.DashboardTrendlineType trendlineType)
        {
            switch (trendlineType)
            {
                case DashboardModel.DashboardTrendlineType.None:
                    _areaSeries.TrendLineType = TrendLineType.None;
                    break;
                case DashboardModel.DashboardTrendlineType.LinearFit:
                    _areaSeries.TrendLineType = TrendLineType.LinearFit;
                    break;
                case DashboardModel.DashboardTrendlineType.QuadraticFit:
                    _areaSeries.TrendLineType = TrendLineType.QuadraticFit;
                    break;
                case DashboardModel.DashboardTrendlineType.CubicFit:
                    _areaSeries.TrendLineType = TrendLineType.CubicFit;
                    break;
                case DashboardModel.DashboardTrendlineType.QuarticFit:
                    _areaSeries.TrendLineType = TrendLineType.QuarticFit;
                    break;
                case DashboardModel.DashboardTrendlineType.LogarithmicFit:
                    _areaSeries.TrendLineType = TrendLineType.LogarithmicFit;
                    break;
                case DashboardModel.DashboardTrendlineType.ExponentialFit:
                    _areaSeries.TrendLineType = TrendLineType.ExponentialFit;
                    break;
                case DashboardModel.DashboardTrendlineType.PowerLawFit:
                    _areaSeries.TrendLineType = TrendLineType.PowerLawFit;
                    break;
                case DashboardModel.DashboardTrendlineType.SimpleAverage:
                    _areaSeries.TrendLineType = TrendLineType.SimpleAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.ExponentialAverage:
                    _areaSeries.TrendLineType = TrendLineType.ExponentialAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.ModifiedAverage:
                    _areaSeries.TrendLineType = TrendLineType.ModifiedAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.CumulativeAverage:
                    _areaSeries.TrendLineType = TrendLineType.CumulativeAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.WeightedAverage:
                    _areaSeries.TrendLineType = TrendLineType.WeightedAverage;
                    break;
            }
        }

        public void SetValueMemberPath(string memberPath)
        {
            _areaSeries.ValueMemberPath = memberPath;
        }

        /// <summary>
        /// The native element must be a CategoryAxisBase, or the cast throws InvalidCastException.
        /// </summary>
        public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
        {
            _areaSeries.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();
        }

        /// <summary>
        /// The native element of the given axis must be a NumericYAxis, or the cast throws.
        /// </summary>
        public void SetYAxis(RVDataChartNumericYAxis yaxis)
        {
            _areaSeries.YAxis = (NumericYAxis)yaxis.GetNativeElement();
        }
    }
}
