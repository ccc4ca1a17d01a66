/*
 * Wraps a native step area series plotted against a category X axis and a numeric Y axis. A new
 * wrapper builds and styles a series, or adopts a native one passed in without changing it.
 * Styling hides markers, sets thickness 1, enables item-frame transitions timed by the theme, and
 * fills the area at 0.4 opacity. SetBrush makes the outline follow the fill brush. SetTrendline
 * translates the dashboard's trendline enum into the native one, case by case.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RVDataChartStepAreaSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		private Infragistics.Reveal.Controls.Charts.StepAreaSeries _stepArea;

		public RVDataChartStepAreaSeries(string contextId) : base(contextId)
		{
			this._stepArea = new Infragistics.Reveal.Controls.Charts.StepAreaSeries();
			this.SetupNativeElement(this._stepArea);
		}

		/// <summary>
		/// A native step area series passed in is adopted as it is, so its fill opacity and
		/// transition settings are not reset. Null or another type leads to a new, styled series.
		/// </summary>
		public RVDataChartStepAreaSeries(string contextId, object stepAreaSeries) : base(contextId)
		{
			if (stepAreaSeries != null && stepAreaSeries is Infragistics.Reveal.Controls.Charts.StepAreaSeries)
			{
				this._stepArea = (Infragistics.Reveal.Controls.Charts.StepAreaSeries) stepAreaSeries;
				return;
			}
			this._stepArea = new Infragistics.Reveal.Controls.Charts.StepAreaSeries();
			this.SetupNativeElement(this._stepArea);
		}

		public object GetNativeElement()
		{
			return this._stepArea;
		}

		/// <summary>
		/// The transition is switched on before the theme duration is assigned, because
		/// SetIsTransitionInEnabled(false) would zero the duration while true leaves it as it was.
		/// AreaFillOpacity 0.4 makes the filled region 40 percent opaque.
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			this.SetMarkerType(RVDataChartMarkerShape.None);
			this._stepArea.Thickness = 1;
			this.SetIsTransitionInEnabled(true);
			this._stepArea.TransitionInDuration = System.TimeSpan.FromSeconds(ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
			this._stepArea.TransitionInMode = Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode.ItemFrames;
			this._stepArea.AreaFillOpacity = 0.4;
		}

		public override object GetSeriesElement()
		{
			return this._stepArea;
		}

		/// <summary>
		/// The native point's coordinates become doubles in a System.Windows.Point, and the native
		/// series returns the item under that pixel.
		/// </summary>
		protected override Infragistics.DataVisualizationItemData GetDataChartItemFromPoint(Infragistics.NativePoint point)
		{
			return (Infragistics.DataVisualizationItemData)this._stepArea.GetItemFromSeriesPixel(new System.Windows.Point((double)point.X, (double)point.Y));
		}

		public object GetXAxis()
		{
			return this._stepArea.XAxis;
		}

		public object GetYAxis()
		{
			return this._stepArea.YAxis;
		}

		/// <summary>
		/// Outline is set to the brush held after the base call, so the step edge matches the area
		/// color.
		/// </summary>
		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			this._stepArea.Outline = this._stepArea.Brush;
		}

		/// <summary>
		/// Disabling also zeroes the duration, and enabling does not restore it. After false then
		/// true, the duration stays zero until SetupNativeElement or another assignment sets it
		/// again.
		/// </summary>
		public void SetIsTransitionInEnabled(bool enabled)
		{
			this._stepArea.IsTransitionInEnabled = enabled;
			if (!enabled)
			{
				this._stepArea.TransitionInDuration = System.TimeSpan.Zero;
			}
		}

		/// <summary>
		/// Each dashboard trendline type maps to the native type of the same name; for example,
		/// QuadraticFit gives QuadraticFit and None turns the trendline off. A value with no
		/// matching case leaves the current trendline unchanged.
		/// </summary>
		public void SetTrendline(Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType trendlineType)
		{
			switch (trendlineType)
			{
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.None:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.None;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.LinearFit:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.LinearFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.QuadraticFit:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.QuadraticFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.CubicFit:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.CubicFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.QuarticFit:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.QuarticFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.LogarithmicFit:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.LogarithmicFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.ExponentialFit:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.ExponentialFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.PowerLawFit:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.PowerLawFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.SimpleAverage:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.SimpleAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.ExponentialAverage:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.ExponentialAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.ModifiedAverage:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.ModifiedAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.CumulativeAverage:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.CumulativeAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.WeightedAverage:
				{
					this._stepArea.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.WeightedAverage;
					return;
				}
			}
		}

		/// <summary>
		/// Names the property on each data item that supplies the plotted value.
		/// </summary>
		public void SetValueMemberPath(string memberPath)
		{
			this._stepArea.ValueMemberPath = memberPath;
		}

		/// <summary>
		/// Expects an element whose native object is a category axis.
		/// </summary>
		public void SetXAxis(Infragistics.IRVDataVisualizationNativeElement xaxis)
		{
			this._stepArea.XAxis = (Infragistics.Reveal.Controls.Charts.CategoryAxisBase)xaxis.GetNativeElement();
		}

		/// <summary>
		/// Takes the numeric Y axis wrapper and assigns its native axis.
		/// </summary>
		public void SetYAxis(Infragistics.RVDataChartNumericYAxis yaxis)
		{
			this._stepArea.YAxis = (Infragistics.Reveal.Controls.Charts.NumericYAxis)yaxis.GetNativeElement();
		}
	}
}
