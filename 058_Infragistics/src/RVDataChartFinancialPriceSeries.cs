/*
 * Wraps a charting-library FinancialPriceSeries so dashboard code can configure it with plain
 * values: int colours, string member paths, and dashboard enums that are translated case by case
 * into the library's enums. Each constructor either builds or adopts the wrapped series, and every
 * setter then writes straight onto that one object. The getters return the same object, its axes,
 * or its display type. When the wrapper builds its own series, it turns on the transition-in
 * animation and takes the duration from the theme for the context id.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    public class RVDataChartFinancialPriceSeries : RVDataChartSeries, IRVDataVisualizationNativeElement
    {
        #region Members
        /// <summary>
        /// The library series that every call delegates to. Both constructors assign it, so it is
        /// non-null once construction finishes.
        /// </summary>
        private FinancialPriceSeries _financialSeries;
        #endregion //Members
        #region Constructor
        public RVDataChartFinancialPriceSeries(string contextId) : base(contextId)
        {
            _financialSeries = new FinancialPriceSeries();
            this.SetupNativeElement(_financialSeries);
        }
        /// <summary>
        /// Adopts the passed object only when it is a FinancialPriceSeries. Anything else, null
        /// included, falls back to a new series configured as in the first constructor. An adopted
        /// series skips SetupNativeElement, so it keeps whatever transition settings it already
        /// had.
        /// </summary>
        public RVDataChartFinancialPriceSeries(string contextId, object financialSeries) : base(contextId)
        {
            if (financialSeries != null && financialSeries is FinancialPriceSeries)
                _financialSeries = (FinancialPriceSeries)financialSeries;
            else
            {
                _financialSeries = new FinancialPriceSeries();
                this.SetupNativeElement(null);
            }
        }
        #endregion //Constructor
        #region Override Methods
        public object GetNativeElement()
        {
            return _financialSeries;
        }
        /// <summary>
        /// The argument is ignored; the method always configures _financialSeries. Enabling with
        /// true leaves the duration alone, so the theme duration written on the next line is the
        /// value that takes effect.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
            this.SetIsTransitionInEnabled(true);
            // The theme value is read as seconds. For example, 0.5 becomes a 500 ms transition.
            _financialSeries.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
            _financialSeries.TransitionInMode = CategoryTransitionInMode.AccordionFromValueAxisMinimum;
        }
        public override object GetSeriesElement()
        {
            return _financialSeries;        
        }
        /// <summary>
        /// Turns the native point into a WPF Point and casts whatever the series reports at that
        /// pixel. The library item must therefore be a DataVisualizationItemData, or the cast
        /// throws.
        /// </summary>
        protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            var financialSeriesItem = _financialSeries.GetItemFromSeriesPixel(new Point(point.X, point.Y));
            return (DataVisualizationItemData)financialSeriesItem;        
        }
        /// <summary>
        /// Only Candlestick is reported as Candlestick; every other library display type comes back
        /// as OHLC.
        /// </summary>
        public RVDataChartFinancialDisplayType GetDisplayType()
        {
            if (_financialSeries.DisplayType == PriceDisplayType.Candlestick)
                return RVDataChartFinancialDisplayType.Candlestick;
            return RVDataChartFinancialDisplayType.OHLC;
        }
        public object GetXAxis()
        {
            return _financialSeries.XAxis;        
        }
        public object GetYAxis()
        {
            return _financialSeries.YAxis;        
        }
        /// <summary>
        /// The colour is applied through the base setter; the outline then follows the series'
        /// brush.
        /// </summary>
        public override void SetBrush(int color)
        {
            base.SetBrush(color);
            // Outline is copied from the Brush the base call just set, so the body and the outline
            // share one colour. NegativeBrush is not touched here.
            _financialSeries.Outline = _financialSeries.Brush;        
        }
        public void SetCloseMemberPath(string memberPath)
        {
            _financialSeries.CloseMemberPath = memberPath;        
        }
        public void SetDisplayType(RVDataChartFinancialDisplayType displayType)
        {
            // The mapping has two outcomes: Candlestick gives Candlestick, and any other value
            // gives OHLC.
            _financialSeries.DisplayType = displayType == RVDataChartFinancialDisplayType.Candlestick ? PriceDisplayType.Candlestick : PriceDisplayType.OHLC;        
        }
        public void SetHighMemberPath(string memberPath)
        {
            _financialSeries.HighMemberPath = memberPath;        
        }
        public void SetIsTransitionInEnabled(bool enabled)
        {
            // Disabling also zeroes the duration. Enabling again later does not restore it, so the
            // duration must be set again, as SetupNativeElement does.
            _financialSeries.IsTransitionInEnabled = enabled;
            if(enabled == false)
                _financialSeries.TransitionInDuration = TimeSpan.Zero;
        }
        public void SetLowMemberPath(string memberPath)
        {
            _financialSeries.LowMemberPath = memberPath;        
        }
        public void SetNegativeBrush(int color)
        {
            // The int is converted to a native colour and wrapped in a new solid brush. SetBrush
            // does not change this brush.
            _financialSeries.NegativeBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }
        public void SetOpenMemberPath(string memberPath)
        {
            _financialSeries.OpenMemberPath = memberPath;        
        }
        public void SetTrendline(DashboardTrendlineType trendlineType)
        {
            // Each dashboard value maps to the library value of the same name. A value without a
            // case leaves the current trend line unchanged.
            switch (trendlineType)
            {
                case DashboardTrendlineType.none: _financialSeries.TrendLineType = TrendLineType.None; break;
                case DashboardTrendlineType.linearFit: _financialSeries.TrendLineType = TrendLineType.LinearFit; break;
                case DashboardTrendlineType.quadraticFit: _financialSeries.TrendLineType = TrendLineType.QuadraticFit; break;
                case DashboardTrendlineType.cubicFit: _financialSeries.TrendLineType = TrendLineType.CubicFit; break;
                case DashboardTrendlineType.quarticFit: _financialSeries.TrendLineType = TrendLineType.QuarticFit; break;
                case DashboardTrendlineType.logarithmicFit: _financialSeries.TrendLineType = TrendLineType.LogarithmicFit; break;
                case DashboardTrendlineType.exponentialFit: _financialSeries.TrendLineType = TrendLineType.ExponentialFit; break;
                case DashboardTrendlineType.powerLawFit: _financialSeries.TrendLineType = TrendLineType.PowerLawFit; break;
                case DashboardTrendlineType.simpleAverage: _financialSeries.TrendLineType = TrendLineType.SimpleAverage; break;
                case DashboardTrendlineType.exponentialAverage: _financialSeries.TrendLineType = TrendLineType.ExponentialAverage; break;
                case DashboardTrendlineType.modifiedAverage: _financialSeries.TrendLineType = TrendLineType.ModifiedAverage; break;
                case DashboardTrendlineType.cumulativeAverage: _financialSeries.TrendLineType = TrendLineType.CumulativeAverage; break;
                case DashboardTrendlineType.weightedAverage: _financialSeries.TrendLineType = TrendLineType.WeightedAverage; break;
            }
        }
        public void SetVolumeMemberPath(string memberPath)
        {
            _financialSeries.VolumeMemberPath = memberPath;        
        }
        public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
        {
            // The wrapper's GetNativeElement must return a CategoryAxisBase; otherwise the cast
            // throws InvalidCastException.
            _financialSeries.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();        
        }
        public void SetYAxis(RVDataChartNumericYAxis yaxis)
        {
            // The wrapper's native element is cast to NumericYAxis, so it must be one.
            _financialSeries.YAxis = (NumericYAxis)yaxis.GetNativeElement();        
        }
        #endregion //Override Methods
    }
}
