/*
 * Relays change notifications from one local data provider to a DataSeriesAdapter, turning each
 * clear, insert, remove or set call into the matching adapter callback with the stored provider
 * plus the index and items.
 */
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation
{
    internal class DataSeriesAdapterUpdateNotifier : IDataSourceDataProviderUpdateNotifier, ISupportsDataChangeNotifications
    {
        DataSeriesAdapter _adapter;
        /// <summary>
        /// Set once in the constructor; every relayed call passes this same provider, so each
        /// notifier serves exactly one provider.
        /// </summary>
        IDataSourceLocalDataProvider _provider;

        public DataSeriesAdapterUpdateNotifier(DataSeriesAdapter adapter, IDataSourceLocalDataProvider provider)
        {
            _adapter = adapter;
            _provider = provider;
        }

        public void NotifyClearItems()
        {
            _adapter.OnProviderCleared(_provider);
        }

        public void NotifyInsertItem(int index, object newItem)
        {
            _adapter.OnProviderItemInserted(_provider, index, newItem);
        }

        public void NotifyRemoveItem(int index, object oldItem)
        {
            _adapter.OnProviderItemRemoved(_provider, index, oldItem);
        }

        public void NotifySetItem(int index, object oldItem, object newItem)
        {
            _adapter.OnProviderItemSet(_provider, index, oldItem, newItem);
        }
    }
}
