/*
 * Holds one dashboard item's layout: its grid row and column span, its title and whether the title
 * shows, the item type, and chart or gauge settings such as series count, brush offset and point
 * count. It has no behavior.
 */
namespace Infragistics.ReportPlus.DashboardModel
{

    public class DashboardItemLayoutDescription
    {
        public int RowSpan { get; set; }
        public int ColumnSpan { get; set; }

        public bool IsTitleVisible { get; set; }
        public string Title { get; set; }

        public string Type { get; set; }

        public DashboardChartType ChartType { get; set; }
        public DashboardGaugeViewType GaugeType { get; set; }
        public int SeriesCount { get; set; }
        public int BrushOffset { get; set; }
        public int NumberOfPoints { get; set; }

        public DashboardItemLayoutDescription()
        {

        }
    }


}
