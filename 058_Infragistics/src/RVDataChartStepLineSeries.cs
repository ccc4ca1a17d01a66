/*
 * Wraps a native step line series plotted against a category X axis and a numeric Y axis. A new
 * wrapper builds a series and applies default styling: no markers, thickness 1, and item-frame
 * transitions timed by the theme. A native series passed in is adopted unchanged. SetTrendline
 * translates the dashboard trendline enum into the native one, and SetValueMemberPath picks the
 * data item property to plot.
 */
namespace Infragistics
{
	public class RVDataChartStepLineSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		private Infragistics.Reveal.Controls.Charts.StepLineSeries _stepLine;

		public RVDataChartStepLineSeries(string contextId) : base(contextId)
		{
			this._stepLine = new Infragistics.Reveal.Controls.Charts.StepLineSeries();
			this.SetupNativeElement(this._stepLine);
		}

		/// <summary>
		/// A native step line series passed in keeps all its current settings, because setup is
		/// skipped. Null or another type gets a newly built, styled series.
		/// </summary>
		public RVDataChartStepLineSeries(string contextId, object stepLine) : base(contextId)
		{
			if (stepLine != null && stepLine is Infragistics.Reveal.Controls.Charts.StepLineSeries)
			{
				this._stepLine = (Infragistics.Reveal.Controls.Charts.StepLineSeries) stepLine;
				return;
			}
			this._stepLine = new Infragistics.Reveal.Controls.Charts.StepLineSeries();
			this.SetupNativeElement(this._stepLine);
		}

		public object GetNativeElement()
		{
			return this._stepLine;
		}

		/// <summary>
		/// Transitions are enabled before the theme duration is written, because only disabling
		/// changes the duration. The final duration is the theme value read as seconds.
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			this.SetMarkerType(Infragistics.RVDataChartMarkerShape.None);
			this._stepLine.Thickness = 1;
			this.SetIsTransitionInEnabled(true);
			this._stepLine.TransitionInDuration = System.TimeSpan.FromSeconds(Infragistics.ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
			this._stepLine.TransitionInMode = Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode.ItemFrames;
		}

		public override object GetSeriesElement()
		{
			return this._stepLine;
		}

		/// <summary>
		/// Converts the native point's coordinates to doubles and asks the native series which item
		/// lies under that pixel.
		/// </summary>
		protected override Infragistics.DataVisualizationItemData GetDataChartItemFromPoint(Infragistics.NativePoint point)
		{
			return (Infragistics.DataVisualizationItemData)this._stepLine.GetItemFromSeriesPixel(new System.Windows.Point((double)point.X, (double)point.Y));
		}

		public object GetXAxis()
		{
			return this._stepLine.XAxis;
		}

		public object GetYAxis()
		{
			return this._stepLine.YAxis;
		}

		/// <summary>
		/// Turning transitions off also zeroes the duration. Turning them back on keeps the zero
		/// until a duration is assigned again.
		/// </summary>
		public void SetIsTransitionInEnabled(bool enabled)
		{
			this._stepLine.IsTransitionInEnabled = enabled;
			if (!enabled)
			{
				this._stepLine.TransitionInDuration = System.TimeSpan.Zero;
			}
		}

		/// <summary>
		/// Maps each dashboard trendline type to the native type of the same name; for example,
		/// LinearFit gives LinearFit and SimpleAverage gives SimpleAverage. A value with no
		/// matching case leaves the current trendline as it is.
		/// </summary>
		public void SetTrendline(Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType trendlineType)
		{
			switch (trendlineType)
			{
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.None:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.None;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.LinearFit:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.LinearFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.QuadraticFit:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.QuadraticFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.CubicFit:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.CubicFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.QuarticFit:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.QuarticFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.LogarithmicFit:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.LogarithmicFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.ExponentialFit:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.ExponentialFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.PowerLawFit:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.PowerLawFit;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.SimpleAverage:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.SimpleAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.ExponentialAverage:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.ExponentialAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.ModifiedAverage:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.ModifiedAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.CumulativeAverage:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.CumulativeAverage;
					return;
				}
				case Infragistics.ReportPlus.DashboardModel.DashboardTrendlineType.WeightedAverage:
				{
					this._stepLine.TrendLineType = Infragistics.Reveal.Controls.Charts.TrendLineType.WeightedAverage;
					return;
				}
			}
		}

		/// <summary>
		/// Sets which data item property supplies the values plotted along the step line.
		/// </summary>
		public void SetValueMemberPath(string memberPath)
		{
			this._stepLine.ValueMemberPath = memberPath;
		}

		/// <summary>
		/// The wrapper's native object must be a category axis, which becomes the series' X axis.
		/// </summary>
		public void SetXAxis(Infragistics.IRVDataVisualizationNativeElement xaxis)
		{
			this._stepLine.XAxis = (Infragistics.Reveal.Controls.Charts.CategoryAxisBase)xaxis.GetNativeElement();
		}

		/// <summary>
		/// Takes the numeric Y axis wrapper and assigns its native axis to the series.
		/// </summary>
		public void SetYAxis(Infragistics.RVDataChartNumericYAxis yaxis)
		{
			this._stepLine.YAxis = (Infragistics.Reveal.Controls.Charts.NumericYAxis)yaxis.GetNativeElement();
		}
	}
}
