using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace BravoBex.FancyCharts.Common
{
    /// <summary>
    /// Base of the chart view models: raises PropertyChanged for bound charts.
    /// </summary>
    public abstract class ObservableModel : INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
