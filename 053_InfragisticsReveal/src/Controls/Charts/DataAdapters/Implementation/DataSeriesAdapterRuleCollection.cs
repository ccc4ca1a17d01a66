/*
 * Observable list of adapter rules that raises change events as rules are added, removed or
 * replaced.
 */
using System.Collections.ObjectModel;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation
{
    internal class DataSeriesAdapterRuleCollection : ObservableCollection<IDataSeriesAdapterRule>
    {
        public DataSeriesAdapterRuleCollection()
        {
        }
    }
}
