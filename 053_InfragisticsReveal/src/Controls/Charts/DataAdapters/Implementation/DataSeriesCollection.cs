using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation
{
    /// <summary>
    /// Represents a collection of <see cref="DataSeries"/>.
    /// </summary>
    [XamWidget]
    [UwpWidget]
    [JsonAPIIgnore]
    internal class DataSeriesCollection : ObservableCollection<DataSeries>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="DataSeriesCollection"/> class.
        /// </summary>
        public DataSeriesCollection()
        {
        }
    }
}
