/*
 * Wraps one charting-library spline series so chart code can drive it through the shared series
 * wrapper interface. The constructors either adopt an existing native spline or create a new one
 * and apply default styling, and every other method then reads or writes that single wrapped
 * instance. Axes arrive as wrapper objects and are unwrapped through GetNativeElement before being
 * cast to the library's axis types.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Controls.Charts;

using System;
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus.Automation;

namespace Infragistics
{
	public class RVDataChartSplineSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		Infragistics.Reveal.Controls.Charts.SplineSeries _spline;

		#region "constructors & initializer"

		public RVDataChartSplineSeries(string contextId)
			: base(contextId)
		{
			_spline = new Infragistics.Reveal.Controls.Charts.SplineSeries();
			SetupNativeElement(_spline);
		}

		/// <summary>
		/// An existing spline object is adopted as-is and keeps its own settings; null or any other
		/// type is ignored, and a fresh spline is created and given the defaults instead.
		/// </summary>
		public RVDataChartSplineSeries(string contextId, object splineSeries)
			: base(contextId)
		{
			if (splineSeries != null && splineSeries is Infragistics.Reveal.Controls.Charts.SplineSeries)
			{
				_spline = (Infragistics.Reveal.Controls.Charts.SplineSeries)splineSeries;
			}
			else
			{
				_spline = new Infragistics.Reveal.Controls.Charts.SplineSeries();
				SetupNativeElement(null);
			}
		}

		#endregion "constructors & initializer"

		public object GetNativeElement()
		{
			return _spline;
		}

		/// <summary>
		/// method to set initial setting common to every charts - set markers as none, thickness, etc
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			SetMarkerType(RVDataChartMarkerShape.None);
			_spline.Thickness = 1;
			// Enabling the transition leaves the duration untouched, so the next line can set it
			// from the theme; disabling it here would zero the duration.
			this.SetIsTransitionInEnabled(true);
			_spline.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
			_spline.TransitionInMode = CategoryTransitionInMode.SlideOutFromXAxis;
			_spline.IsSplineShapePartOfRange = true;
			// Sampling resolution shrinks as screen density grows: a density of 2 gives 1 / (2 *
			// 2) = 0.25. This is double arithmetic, so a density of 0 yields positive infinity
			// rather than an exception.
			_spline.Resolution = 1D / (NativeUtility.Utility().GetScreenDensity()*2);
		}

		public override object GetSeriesElement()
		{
			return _spline;
		}

		protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
		{
			// The explicit cast throws InvalidCastException if the item under the pixel is not a
			// DataVisualizationItemData; a null result passes through as null.
			return (DataVisualizationItemData)_spline.GetItemFromSeriesPixel(new Point(point.X, point.Y));
		}

		/// <summary>
		/// returns xAxis
		/// </summary>
		public object GetXAxis()
		{
			return _spline.XAxis;
		}

		/// <summary>
		/// returns yAxis for spline series
		/// </summary>
		public object GetYAxis()
		{
			return _spline.YAxis;
		}

		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			// Runs after the base call so the outline copies the brush just set, not the previous
			// one.
			_spline.Outline = _spline.Brush;
		}

		public void SetIsTransitionInEnabled(bool enabled)
		{
			_spline.IsTransitionInEnabled = enabled;
			if(!enabled)
			{
				// A zeroed duration stays zero if the transition is re-enabled later; only
				// SetupNativeElement restores it from the theme.
				_spline.TransitionInDuration = TimeSpan.Zero;
			}
		}

		public void SetTrendline(DashboardTrendlineType trendlineType)
		{
			// Each dashboard value maps to the trendline type of the same name; any value not
			// listed leaves the current trendline unchanged.
			switch (trendlineType)
			{
				case DashboardTrendlineType.None:
					_spline.TrendLineType = TrendLineType.None;
					break;
				case DashboardTrendlineType.LinearFit:
					_spline.TrendLineType = TrendLineType.LinearFit;
					break;
				case DashboardTrendlineType.QuadraticFit:
					_spline.TrendLineType = TrendLineType.QuadraticFit;
					break;
				case DashboardTrendlineType.CubicFit:
					_spline.TrendLineType = TrendLineType.CubicFit;
					break;
				case DashboardTrendlineType.QuarticFit:
					_spline.TrendLineType = TrendLineType.QuarticFit;
					break;
				case DashboardTrendlineType.LogarithmicFit:
					_spline.TrendLineType = TrendLineType.LogarithmicFit;
					break;
				case DashboardTrendlineType.ExponentialFit:
					_spline.TrendLineType = TrendLineType.ExponentialFit;
					break;
				case DashboardTrendlineType.PowerLawFit:
					_spline.TrendLineType = TrendLineType.PowerLawFit;
					break;
				case DashboardTrendlineType.SimpleAverage:
					_spline.TrendLineType = TrendLineType.SimpleAverage;
					break;
				case DashboardTrendlineType.ExponentialAverage:
					_spline.TrendLineType = TrendLineType.ExponentialAverage;
					break;
				case DashboardTrendlineType.ModifiedAverage:
					_spline.TrendLineType = TrendLineType.ModifiedAverage;
					break;
				case DashboardTrendlineType.CumulativeAverage:
					_spline.TrendLineType = TrendLineType.CumulativeAverage;
					break;
				case DashboardTrendlineType.WeightedAverage:
					_spline.TrendLineType = TrendLineType.WeightedAverage;
					break;
			}

		}

		public void SetValueMemberPath(string memberPath)
		{
			_spline.ValueMemberPath = memberPath;
		}

		/// <summary>
		/// sets xAxis for spline series
		/// </summary>
		public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
		{
			// Throws InvalidCastException if the wrapper's native element is not a category axis.
			_spline.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();
		}

		/// <summary>
		/// sets yAxis for spline series
		/// </summary>
		public void SetYAxis(RVDataChartNumericYAxis yaxis)
		{
			_spline.YAxis = (NumericYAxis)yaxis.GetNativeElement();
		}

	}
}
