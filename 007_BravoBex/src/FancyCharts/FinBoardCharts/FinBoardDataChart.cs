using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Charts;

namespace BravoBex.FancyCharts.FinBoardCharts
{
    /// <summary>
    /// The financial board's chart of a report node: a data chart whose axes and series the report tree adds.
    /// </summary>
    public class FinBoardDataChart : UserControl
    {
        public FinBoardDataChart()
        {
            Content = DataChart;
        }

        public XamDataChart DataChart { get; } = new XamDataChart();

        /// <summary>Shows the accumulated series (named "Accumulated_…") beside the period ones.</summary>
        public void ShowAccumulatedSeries()
        {
            foreach (var series in DataChart.Series)
            {
                if (series.Name != null && series.Name.StartsWith("Accumulated_")) series.Visibility = Visibility.Visible;
            }
        }
    }
}
