/*
 * Builds the chart's bindable data by graphing the given points, or the sample set when none are
 * passed. It then records the grid size from SurfaceData's shared lists.
 */
using System.Collections.ObjectModel;
using BravoBex.FancyCharts.Common;

namespace BravoBex.FancyCharts.SurfaceCharts.ViewModels
{
    public class SurfaceViewModel : ObservableModel
    {       
        public SurfaceViewModel()
        {
            DataPoints = SurfaceData.GraphInventoryOverTime(null);
            // The counts are read right after graphing, because the static lists are rebuilt by
            // the next graphing call.
            TotalDates = SurfaceData.DateList.Count;
            TotalParts = SurfaceData.PartList.Count;
        }

        
        public SurfaceViewModel(ObservableCollection<DataPoint> dataPoints)
        {
            DataPoints = SurfaceData.GraphInventoryOverTime(dataPoints);
            TotalDates = SurfaceData.DateList.Count;
            TotalParts = SurfaceData.PartList.Count;
        }

        public ObservableCollection<DataPoint> DataPoints { get; set; }
        public int TotalDates { get; set; }
        public int TotalParts { get; set; }
    }
}
