/*
 * Wraps a charting-library column series for category charts. The constructors create or adopt the
 * native series, and SetupNativeElement turns off markers and sets up a themed accordion entrance
 * animation. The setters bind the value member, attach a category X axis and a numeric Y axis,
 * pick a trend line and colour the columns. The base marker-series class uses the overrides here
 * to reach the native element, do pixel hit tests and read the highlight fade opacity.
 */
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RVDataChartColumnSeries : RVDataChartMarkerSeries,
											IRVDataVisualizationNativeElement
	{
		private Reveal.Controls.Charts.ColumnSeries _columnSeries;

		public RVDataChartColumnSeries(string contextId) 
								: base(contextId)
		{
			//NOTE: contextId has already been set
			_columnSeries = new Reveal.Controls.Charts.ColumnSeries();
			SetupNativeElement(_columnSeries);
		}

		/// <summary>
		/// Adopts the passed native object only when it is a ColumnSeries, and then skips
		/// SetupNativeElement. Any other value, null included, gets a fresh series that is fully
		/// set up.
		/// </summary>
		public RVDataChartColumnSeries(string contextId, object columnSeries) : base(contextId)
		{
			if (columnSeries != null && columnSeries is Reveal.Controls.Charts.ColumnSeries)
			{
				_columnSeries = (Reveal.Controls.Charts.ColumnSeries) columnSeries;
			}
			else
			{
				_columnSeries = new Reveal.Controls.Charts.ColumnSeries();
				SetupNativeElement(null);
			}
		}

		public object GetNativeElement()
		{
			return _columnSeries;
		}

		/// <summary>
		/// The argument is ignored; the method always configures the _columnSeries field.
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			SetMarkerType(RVDataChartMarkerShape.None);
			
			// animation
			SetIsTransitionInEnabled(true);							
			_columnSeries.TransitionInDuration = 
				System.TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
            // Columns grow in from the value axis minimum as they appear.
            _columnSeries.TransitionInMode = Reveal.Controls.Charts.CategoryTransitionInMode.AccordionFromValueAxisMinimum;
			
			// marker sizing
            _columnSeries.Thickness = 0.0;
		}

		public override object GetSeriesElement()
		{
			return _columnSeries;
		}

		/// <summary>
		/// Reports the fade opacity the library is actually using, so the base class dims
		/// non-highlighted values to match.
		/// </summary>
		protected override double HighlightedValuesFadeOpacity()
		{
			return _columnSeries.ActualHighlightingFadeOpacity;
		}

		protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
		{
			// Converts the platform-neutral point into a WPF Point and casts the item under that
			// pixel to DataVisualizationItemData.
			return (DataVisualizationItemData)_columnSeries.GetItemFromSeriesPixel(new System.Windows.Point(point.X, point.Y));
		}
		
		public object GetXAxis()
		{
			return _columnSeries.XAxis;
		}

		public object GetYAxis()
		{
			return _columnSeries.YAxis;
		}
		
		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			// Copies whatever Brush the series holds after base.SetBrush into Outline, so each
			// column's edge matches its fill.
			_columnSeries.Outline = _columnSeries.Brush;
		}

		
		/// <summary>
		/// Disabling forces the duration to zero. Enabling again does not restore the themed
		/// duration, so SetupNativeElement's order is what gives a new series its animation time.
		/// </summary>
		public void SetIsTransitionInEnabled(bool enabled)
		{
			_columnSeries.IsTransitionInEnabled = enabled;
			// if we disable the animation override the actual duration to zero
			if (!enabled)
			{
				_columnSeries.TransitionInDuration = System.TimeSpan.Zero;
			}
		}

		public void SetTrendline(DashboardTrendlineType trendlineType)
		{
			// Maps each dashboard trend line type to the library value of the same name; a value
			// outside these cases leaves TrendLineType unchanged.
			switch(trendlineType)
			{
				case DashboardTrendlineType.None:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.None;
					break;
				case DashboardTrendlineType.LinearFit:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.LinearFit;
					break;
				case DashboardTrendlineType.QuadraticFit:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.QuadraticFit;
					break;
				case DashboardTrendlineType.CubicFit:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.CubicFit;
					break;
				case DashboardTrendlineType.QuarticFit:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.QuarticFit;
					break;
				case DashboardTrendlineType.LogarithmicFit:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.LogarithmicFit;
					break;
				case DashboardTrendlineType.ExponentialFit:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.ExponentialFit;
					break;
				case DashboardTrendlineType.PowerLawFit:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.PowerLawFit;
					break;
				case DashboardTrendlineType.SimpleAverage:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.SimpleAverage;
					break;
				case DashboardTrendlineType.ExponentialAverage:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.ExponentialAverage;
					break;
				case DashboardTrendlineType.ModifiedAverage:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.ModifiedAverage;
					break;
				case DashboardTrendlineType.CumulativeAverage:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.CumulativeAverage;
					break;
				case DashboardTrendlineType.WeightedAverage:
					_columnSeries.TrendLineType = Reveal.Controls.Charts.TrendLineType.WeightedAverage;
					break;
			}
		}

        public void SetValueMemberPath(string memberPath)
        {
            _columnSeries.ValueMemberPath = memberPath;
        }

        public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
        {
            // Accepts any wrapper; the cast succeeds only when its native element derives from
            // CategoryAxisBase.
            _columnSeries.XAxis = (Reveal.Controls.Charts.CategoryAxisBase)xaxis.GetNativeElement();
        }

        public void SetYAxis(RVDataChartNumericYAxis yaxis)
        {
            // The cast throws InvalidCastException if the wrapper does not hold a NumericYAxis.
            _columnSeries.YAxis = (Reveal.Controls.Charts.NumericYAxis)yaxis.GetNativeElement();
        }
    }
}
