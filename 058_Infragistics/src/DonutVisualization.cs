/*
 * Draws a pie chart with a hole and a centered label in the hole showing the value field name and
 * the total of the plotted values. The label is built while the base constructor runs, its text is
 * refreshed after each data pass, and its size and position are recomputed whenever the view size
 * changes.
 */
using Infragistics;
using TextAlignment = System.Windows.TextAlignment;

namespace Infragistics
{
	public class DonutVisualization : PieVisualization
	{
		CPLabel _valueLabel;


		public DonutVisualization(string contextId) : base(contextId)
		{
		}

		protected override CPViewBase CreateChart()
		{
			// The base call builds the pie chart and wires its click, hover and leave handlers;
			// only the inner extent is added here.
			_pieChart = (RVPieChartNative)base.CreateChart();
			_pieChart.InnerExtent = 0.7;
			return _pieChart;
		}

		protected override void CreateAdditionalUIElements()
		{
			_valueLabel = new CPLabel(this.ContextId);
			_valueLabel.SetTextWrapping(true);
			_valueLabel.SetTextAlignment(TextAlignment.Center);
			_valueLabel.SetFont((float)CurrentTheme.FontSizeH1, CurrentTheme.RegularFont);
			this.AddSubview(_valueLabel);
		}
		protected override void ProcessDataForAdditionalUIElements()
		{
			base.ProcessDataForAdditionalUIElements();
			// This runs at the end of the pie data pass, after ValueFieldName, ValueFormattingSpec
			// and PieTotal have been set.
			_valueLabel.SetText(ValueFieldName + "\n" + BaseVisualization.GetFormattedNumberValueWithPrecision(PieTotal, (Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec)ValueFormattingSpec, true));
			TriggerSizeChanged();
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double scaleFactor = 0.05;
			// The font is 5% of the smaller side, so a 400 by 300 view gives min(20, 15) = 15.
			float baseDimension = (float)System.Math.Min(w * scaleFactor, h * scaleFactor);
			_valueLabel.SetFont(baseDimension, CurrentTheme.RegularFont);
			_valueLabel.CalculateSizeToFit(w);
			double width = _valueLabel.GetCalculatedWidth();
			double height = _valueLabel.GetCalculatedHeight();
			double mx = w / 2.0 - width / 2.0;
			// The chart sits below the legend, from HeightOffset to h, so its center is at
			// HeightOffset + (h - HeightOffset) / 2 = h/2 + HeightOffset/2. For h = 300 and
			// HeightOffset = 40, the label is centered at 170.
			double my = h / 2.0 - height / 2.0 + HeightOffset / 2.0;
			MeasureView(_valueLabel, mx, my, width, height);
		}
	}

}
