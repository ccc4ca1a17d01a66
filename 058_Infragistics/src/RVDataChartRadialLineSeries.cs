/*
 * Wraps a native RadialLineSeries so dashboard code can drive a radial line chart through the
 * shared RVDataChart series layer. Both constructors leave one native object in _radialLineSeries.
 * GetSeriesElement hands that object to the base class, whose shared methods for items,
 * highlighting, brush and title then act on it. Callers attach an angle axis and a radius value
 * axis through the setters, choose the value column with SetValueMemberPath, and may pick a
 * trendline.
 */
using Infragistics.Reveal.Controls.Charts;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RVDataChartRadialLineSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
    {
        /// <summary>
        /// The native series that every member reads or writes; only the constructors assign it, so
        /// it is never swapped after construction.
        /// </summary>
        RadialLineSeries _radialLineSeries;

		/// <summary>
		/// Builds the native series before setup, because SetupNativeElement writes to this field
		/// and does not read the argument it is given.
		/// </summary>
		public RVDataChartRadialLineSeries(string contextId) : base(contextId)
        {
            _radialLineSeries = new RadialLineSeries();
            SetupNativeElement(_radialLineSeries);
        }

        /// <summary>
        /// Wraps an existing native series as it stands, without re-applying defaults. Any other
        /// object gets a fresh native series with the default setup instead.
        /// </summary>
        public RVDataChartRadialLineSeries( string contextId,  object series) : base(contextId)
        {
            if (series != null && series is RadialLineSeries)
            {
                _radialLineSeries = (RadialLineSeries)series;
            }
            else
            {
                _radialLineSeries = new RadialLineSeries();
                // Passing null works because setup uses only the field, which must already be
                // assigned on the line above.
                SetupNativeElement(null);
            }

        }

        /// <summary>
        /// The same object GetSeriesElement returns.
        /// </summary>
        public object GetNativeElement()
        {
            return _radialLineSeries;
        }

        /// <summary>
        /// Applies the defaults: no markers, and a transition-in length read in seconds from the
        /// theme of this series' context, so the animation time follows the theme.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            SetMarkerType(RVDataChartMarkerShape.None);
            SetIsTransitionInEnabled(true);
            _radialLineSeries.TransitionInDuration = System.TimeSpan.FromSeconds(ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
        }

        public override object GetSeriesElement()
        {
            return _radialLineSeries;
        }

        /// <summary>
        /// Hit-tests the native series at the given pixel after converting to a
        /// System.Windows.Point; the base GetItemFromPoint calls this and then adds the highlight
        /// colour.
        /// </summary>
        protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            return (DataVisualizationItemData)_radialLineSeries.GetItemFromSeriesPixel(new System.Windows.Point(point.X, point.Y));
        }

        public object GetAngleAxis()
        {
            return _radialLineSeries.AngleAxis;
        }

        public object GetValueAxis()
        {
            return _radialLineSeries.ValueAxis;
        }

        public void SetIsTransitionInEnabled(bool enabled)
        {
        }

        /// <summary>
        /// Maps each dashboard trendline kind to the native kind of the same name; a value outside
        /// the listed cases leaves the current trendline as it was.
        /// </summary>
        public void SetTrendline(DashboardTrendlineType trendlineType)
        {
            switch (trendlineType)
            {
                case DashboardTrendlineType.None:
                    _radialLineSeries.TrendLineType = TrendLineType.None;
                    break;
                case DashboardTrendlineType.LinearFit:
                    _radialLineSeries.TrendLineType = TrendLineType.LinearFit;
                    break;
                case DashboardTrendlineType.QuadraticFit:
                    _radialLineSeries.TrendLineType = TrendLineType.QuadraticFit;
                    break;
                case DashboardTrendlineType.CubicFit:
                    _radialLineSeries.TrendLineType = TrendLineType.CubicFit;
                    break;
                case DashboardTrendlineType.QuarticFit:
                    _radialLineSeries.TrendLineType = TrendLineType.QuarticFit;
                    break;
                case DashboardTrendlineType.LogarithmicFit:
                    _radialLineSeries.TrendLineType = TrendLineType.LogarithmicFit;
                    break;
                case DashboardTrendlineType.ExponentialFit:
                    _radialLineSeries.TrendLineType = TrendLineType.ExponentialFit;
                    break;
                case DashboardTrendlineType.PowerLawFit:
                    _radialLineSeries.TrendLineType = TrendLineType.PowerLawFit;
                    break;
                case DashboardTrendlineType.SimpleAverage:
                    _radialLineSeries.TrendLineType = TrendLineType.SimpleAverage;
                    break;
                case DashboardTrendlineType.ExponentialAverage:
                    _radialLineSeries.TrendLineType = TrendLineType.ExponentialAverage;
                    break;
                case DashboardTrendlineType.ModifiedAverage:
                    _radialLineSeries.TrendLineType = TrendLineType.ModifiedAverage;
                    break;
                case DashboardTrendlineType.CumulativeAverage:
                    _radialLineSeries.TrendLineType = TrendLineType.CumulativeAverage;
                    break;
                case DashboardTrendlineType.WeightedAverage:
                    _radialLineSeries.TrendLineType = TrendLineType.WeightedAverage;
                    break;
            }
        }

        public void SetValueMemberPath(string memberPath)
        {
            _radialLineSeries.ValueMemberPath = memberPath;
        }

        /// <summary>
        /// The explicit cast throws InvalidCastException unless the wrapper's native element is a
        /// CategoryAngleAxis.
        /// </summary>
        public void SetAngleAxis(IRVDataVisualizationNativeElement axis)
        {
            _radialLineSeries.AngleAxis = (CategoryAngleAxis)axis.GetNativeElement();
        }

        /// <summary>
        /// The same rule holds for the radius axis: its native element must be a NumericRadiusAxis
        /// or the cast throws.
        /// </summary>
        public void SetValueAxis(RVDataChartNumericRadiusAxis axis)
        {
            _radialLineSeries.ValueAxis = (NumericRadiusAxis)axis.GetNativeElement();
        }
    }
}
