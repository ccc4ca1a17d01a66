using System.Collections.ObjectModel;
using BravoBex.FancyCharts.Common;

namespace BravoBex.FancyCharts.ViewModels
{
    /// <summary>
    /// Data of InvTransHistoryChart; the parameterless form is the empty chart.
    /// </summary>
    public class InvTransHistoryViewModel : ObservableModel
    {
        public InvTransHistoryViewModel()
        {
            Data = new ObservableCollection<InvTransHistoryDataPoint>();
        }

        public InvTransHistoryViewModel(string title, ObservableCollection<InvTransHistoryDataPoint> data)
        {
            Title = title;
            Data = data;
        }

        public string Title { get; set; }
        public ObservableCollection<InvTransHistoryDataPoint> Data { get; set; }
    }

    /// <summary>
    /// Data of InventoryStatsChart; the parameterless form is the empty chart.
    /// </summary>
    public class InvStatsViewModel : ObservableModel
    {
        public InvStatsViewModel()
        {
            Data = new ObservableCollection<InvStatsDataPoint>();
        }

        public InvStatsViewModel(ObservableCollection<InvStatsDataPoint> data)
        {
            Data = data;
        }

        public ObservableCollection<InvStatsDataPoint> Data { get; set; }
    }

    /// <summary>
    /// Items of a BmsCategoryChart: the chart binds to the view model itself.
    /// </summary>
    public class CategoryChartViewModel : ObservableCollection<GenericDataPointMultipleSeries>
    {
    }
}
