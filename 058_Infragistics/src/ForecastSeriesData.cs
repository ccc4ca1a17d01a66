/*
 * Holds one forecast series: its source column index, series index, column and labels, plus slots
 * for a forecast column, its title and three double arrays.
 */
using Infragistics.ReportPlus.DataLayer;
/// <summary>
/// Fox forecasting chart
/// </summary>
namespace Infragistics
{
    public class ForecastSeriesData
    {
        public int srcColumnIndex;
        public int srcSeriesIndex;
        public TableColumn srcColumn;
        public TableColumn forecastColumn;
        public string forecastColumnTitle;
        public object[] labels;
        public double[] forecast;
        public double[] lower;
        public double[] upper;

        /// <summary>
        /// Sets only the source fields; the forecast fields stay null until assigned elsewhere.
        /// </summary>
        public ForecastSeriesData(int index, TableColumn column, object[] lbl, int seriesIndex)
        {
            srcColumnIndex = index;
            srcColumn = column;
            labels = lbl;
            srcSeriesIndex = seriesIndex;
        }
    }
}
