/*
 * Reuses the pie visualization's chart creation, with its labels, explosion and adorner handlers,
 * and changes only the inner extent, setting it to 0.6.
 */
namespace Infragistics
{
	public class DoughnutChartVisualization : PieChartVisualization
	{
		public DoughnutChartVisualization(string contextId)
			: base(contextId)
		{
		}

		protected override SliceChartBase CreateChart()
		{
			PieChart pieChart = (PieChart)base.CreateChart();
			pieChart.InnerExtent = 0.6f;
			return pieChart;
		}
	}
}
