/*
 * Per-row sparkline payload built by SparklinesVirtualTable: column labels, values, colour, shape,
 * row index, chart type and display text.
 */
using System.Windows.Media;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class SparklineData
	{
	    public string displayValue;
	    public object[] labels;
	    public double[] values;
	    public Color valueColor;
	    public GaugeShape shape;
	    public int rowIndex;
	    public DashboardChartType chartType;
	}
}
