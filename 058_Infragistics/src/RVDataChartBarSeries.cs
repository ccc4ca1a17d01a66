/*
 * Wraps a chart library BarSeries and passes dashboard settings on to it: trendline type, value
 * member path, axes, brush and entry animation. The bar series is built here or adopted from the
 * caller. Unlike the area series, its X axis is numeric and its Y axis is a category axis. By
 * default it has no markers, a fade-in entry animation timed from the context's theme, and an
 * outline thickness of zero.
 */
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DashboardModel = Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RVDataChartBarSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
    {
        /// <summary>
        /// The native series that every setter writes to, assigned once in a constructor.
        /// </summary>
        Infragistics.Reveal.Controls.Charts.BarSeries _barSeries = null;

        public RVDataChartBarSeries(string contextId)
            : base(contextId)
        {
            _barSeries = new Infragistics.Reveal.Controls.Charts.BarSeries();
            SetupNativeElement(_barSeries);
        }

        /// <summary>
        /// A BarSeries passed in is used as it is, without the default setup. Null or any other
        /// type falls back to a new series with the default setup.
        /// </summary>
        public RVDataChartBarSeries(string contextId, object barSeries)
            : base(contextId)
        {
            if ((barSeries != null) && (barSeries is Infragistics.Reveal.Controls.Charts.BarSeries))
                _barSeries = (Infragistics.Reveal.Controls.Charts.BarSeries)barSeries;
            else
            {
                _barSeries = new Infragistics.Reveal.Controls.Charts.BarSeries();
                SetupNativeElement(null);
            }
        }

        public object GetNativeElement()
        {
            return _barSeries;
        }

        /// <summary>
        /// The argument is not read, since setup always works on _barSeries. Animation is enabled
        /// before the theme duration is set, because disabling it is what zeroes the duration.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            // the *MarkerType* is expected to be default = *None* at this point
            SetMarkerType(RVDataChartMarkerShape.None);
            SetIsTransitionInEnabled(true);
            _barSeries.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
            // The two flag values are ORed as bytes and cast back, so the bars appear together and
            // fade in.
            _barSeries.TransitionInMode = (CategoryTransitionInMode)((byte)CategoryTransitionInMode.AllAtOnce | (byte)CategoryTransitionInMode.FadeIn);
            // A thickness of zero removes the outline stroke, even though SetBrush later sets
            // Outline to the fill brush.
            _barSeries.Thickness = 0.0;
        }

        public override object GetSeriesElement()
        {
            return _barSeries;
        }

        protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            // Hit-tests a pixel on the series. The item is cast through object to the item-data
            // type, and an item of any other type makes that cast throw.
            return (DataVisualizationItemData)(object)_barSeries.GetItemFromSeriesPixel(new Point(point.X, point.Y));
        }

        public object GetXAxis()
        {
            return _barSeries.XAxis;
        }

        public object GetYAxis()
        {
            return _barSeries.YAxis;
        }

        /// <summary>
        /// Outline copies the Brush left by base.SetBrush, so if a thickness is set again the
        /// outline will match the fill.
        /// </summary>
        public override void SetBrush(int color)
        {
            base.SetBrush(color);
            _barSeries.Outline = _barSeries.Brush;
        }

        /// <summary>
        /// Disabling zeroes the duration, and re-enabling does not restore it.
        /// </summary>
        public void SetIsTransitionInEnabled(bool enabled)
        {
            _barSeries.IsTransitionInEnabled = enabled;
            if (!enabled)
            {
                _barSeries.TransitionInDuration = TimeSpan.Zero;
            }
        }

        /// <summary>
        /// Same mapping as the area series: each dashboard type goes to the chart type of the same
        /// name, and an unlisted value leaves the trendline unchanged.
        /// </summary>
        public void SetTrendline(DashboardModel.DashboardTrendlineType trendlineType)
        {
            switch (trendlineType)
            {
                case DashboardModel.DashboardTrendlineType.None:
                    _barSeries.TrendLineType = TrendLineType.None;
                    break;
                case DashboardModel.DashboardTrendlineType.LinearFit:
                    _barSeries.TrendLineType = TrendLineType.LinearFit;
                    break;
                case DashboardModel.DashboardTrendlineType.QuadraticFit:
                    _barSeries.TrendLineType = TrendLineType.QuadraticFit;
                    break;
                case DashboardModel.DashboardTrendlineType.CubicFit:
                    _barSeries.TrendLineType = TrendLineType.CubicFit;
                    break;
                case DashboardModel.DashboardTrendlineType.QuarticFit:
                    _barSeries.TrendLineType = TrendLineType.QuarticFit;
                    break;
                case DashboardModel.DashboardTrendlineType.LogarithmicFit:
                    _barSeries.TrendLineType = TrendLineType.LogarithmicFit;
                    break;
                case DashboardModel.DashboardTrendlineType.ExponentialFit:
                    _barSeries.TrendLineType = TrendLineType.ExponentialFit;
                    break;
                case DashboardModel.DashboardTrendlineType.PowerLawFit:
                    _barSeries.TrendLineType = TrendLineType.PowerLawFit;
                    break;
                case DashboardModel.DashboardTrendlineType.SimpleAverage:
                    _barSeries.TrendLineType = TrendLineType.SimpleAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.ExponentialAverage:
                    _barSeries.TrendLineType = TrendLineType.ExponentialAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.ModifiedAverage:
                    _barSeries.TrendLineType = TrendLineType.ModifiedAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.CumulativeAverage:
                    _barSeries.TrendLineType = TrendLineType.CumulativeAverage;
                    break;
                case DashboardModel.DashboardTrendlineType.WeightedAverage:
                    _barSeries.TrendLineType = TrendLineType.WeightedAverage;
                    break;
            }
        }

        public void SetValueMemberPath(string memberPath)
        {
            _barSeries.ValueMemberPath = memberPath;
        }

        /// <summary>
        /// The bar's value axis is horizontal, so X has to be a numeric axis, or the cast throws.
        /// </summary>
        public void SetXAxis(RVDataChartNumericXAxis xaxis)
        {
            _barSeries.XAxis = (NumericXAxis)xaxis.GetNativeElement();
        }

        /// <summary>
        /// The native element must be a CategoryYAxis, or the cast throws InvalidCastException.
        /// </summary>
        public void SetYAxis(IRVDataVisualizationNativeElement yaxis)
        {
            _barSeries.YAxis = (CategoryYAxis)yaxis.GetNativeElement();
        }
    }
}
