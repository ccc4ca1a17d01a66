/*
 * Wraps a charting-library LineSeries so dashboard code can set it up through plain values and
 * dashboard enums. The dashboard trend-line enum is translated case by case into the library enum.
 * Each constructor either builds or adopts the series, and every setter then writes straight onto
 * that one object. When the wrapper builds its own series, it sets the markers to none and turns
 * on the transition-in animation, with the duration taken from the theme for the context id.
 */
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RVDataChartLineSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
    {
        #region Members
        /// <summary>
        /// The library series that every call delegates to. Both constructors assign it, so it is
        /// non-null once construction finishes.
        /// </summary>
        private LineSeries _lineSeries;
        #endregion //Members
        #region Constructor
        public RVDataChartLineSeries(string contextId) : base(contextId)
        {
            _lineSeries = new LineSeries();
            this.SetupNativeElement(_lineSeries);
        }
        /// <summary>
        /// Adopts the object only when it is a LineSeries. Null or any other type gets a new,
        /// configured series instead. An adopted series skips SetupNativeElement, so it keeps its
        /// own marker and transition settings.
        /// </summary>
        public RVDataChartLineSeries(string contextId, object lineSeries) : base(contextId)
        {
            if (lineSeries != null && lineSeries is LineSeries)
                _lineSeries = (LineSeries)lineSeries;
            else
            {
                _lineSeries = new LineSeries();
                this.SetupNativeElement(null);
            }
        }
        #endregion //Constructor
        #region Override Methods
        public object GetNativeElement()
        {
            return _lineSeries;
        }
        /// <summary>
        /// The argument is ignored. Markers are turned off, then transitions are enabled. Enabling
        /// with true leaves the duration untouched, so the theme value written afterwards is the
        /// one used.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            this.SetMarkerType(RVDataChartMarkerShape.None);
            this.SetIsTransitionInEnabled(true);
            // The theme duration is taken as seconds. For example, 0.25 becomes a 250 ms accordion
            // transition from the value-axis minimum.
            _lineSeries.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
            _lineSeries.TransitionInMode = CategoryTransitionInMode.AccordionFromValueAxisMinimum;
        }
        public override object GetSeriesElement()
        {
            return _lineSeries;
        }
        /// <summary>
        /// Converts the point to WPF coordinates and casts the library's hit result directly, so
        /// that result must be a DataVisualizationItemData.
        /// </summary>
        protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            var lineSeriesItem = _lineSeries.GetItemFromSeriesPixel(new Point(point.X, point.Y));
            return (DataVisualizationItemData)lineSeriesItem;
        }
        public object GetXAxis()
        {
            return _lineSeries.XAxis;        
        }
        public object GetYAxis()
        {
            return _lineSeries.YAxis;        
        }
        /// <summary>
        /// Disabling zeroes the duration. Re-enabling keeps it at zero until a duration is written
        /// again.
        /// </summary>
        public void SetIsTransitionInEnabled(bool enabled)
        {
            _lineSeries.IsTransitionInEnabled = enabled;
            if (enabled == false)
                _lineSeries.TransitionInDuration = TimeSpan.Zero;        
        }
        public void SetTrendline(DashboardTrendlineType trendlineType)
        {
            // Each dashboard value maps to the library value of the same name. A value without a
            // case keeps the current trend line.
            switch (trendlineType)
            {
                case DashboardTrendlineType.none: _lineSeries.TrendLineType = TrendLineType.None; break;
                case DashboardTrendlineType.linearFit: _lineSeries.TrendLineType = TrendLineType.LinearFit; break;
                case DashboardTrendlineType.quadraticFit: _lineSeries.TrendLineType = TrendLineType.QuadraticFit; break;
                case DashboardTrendlineType.cubicFit: _lineSeries.TrendLineType = TrendLineType.CubicFit; break;
                case DashboardTrendlineType.quarticFit: _lineSeries.TrendLineType = TrendLineType.QuarticFit; break;
                case DashboardTrendlineType.logarithmicFit: _lineSeries.TrendLineType = TrendLineType.LogarithmicFit; break;
                case DashboardTrendlineType.exponentialFit: _lineSeries.TrendLineType = TrendLineType.ExponentialFit; break;
                case DashboardTrendlineType.powerLawFit: _lineSeries.TrendLineType = TrendLineType.PowerLawFit; break;
                case DashboardTrendlineType.simpleAverage: _lineSeries.TrendLineType = TrendLineType.SimpleAverage; break;
                case DashboardTrendlineType.exponentialAverage: _lineSeries.TrendLineType = TrendLineType.ExponentialAverage; break;
                case DashboardTrendlineType.modifiedAverage: _lineSeries.TrendLineType = TrendLineType.ModifiedAverage; break;
                case DashboardTrendlineType.cumulativeAverage: _lineSeries.TrendLineType = TrendLineType.CumulativeAverage; break;
                case DashboardTrendlineType.weightedAverage: _lineSeries.TrendLineType = TrendLineType.WeightedAverage; break;
            }
        }
        public void SetValueMemberPath(string memberPath)
        {
            // Names the property on each data item that supplies the plotted value.
            _lineSeries.ValueMemberPath = memberPath;
        }
        public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
        {
            // The wrapper's native element must be a CategoryAxisBase, or the cast throws.
            _lineSeries.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();        
        }
        public void SetYAxis(RVDataChartNumericYAxis yaxis)
        {
            // The wrapper's native element is cast to NumericYAxis, so it must be one.
            _lineSeries.YAxis = (NumericYAxis)yaxis.GetNativeElement();        
        }
        #endregion //Override Methods
    }
}
