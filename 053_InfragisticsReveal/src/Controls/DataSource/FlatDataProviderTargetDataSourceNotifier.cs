/*
 * Relays data source change notifications, such as clears, inserts, removals, replacements and
 * range actualizations, to a FlatDataProvider and then to an optional wrapped notifier. Each
 * method passes its arguments unchanged to both.
 */
namespace Infragistics.Reveal.Controls.DataSource
{
    internal class FlatDataProviderTargetDataSourceNotifier : IDataSourceUpdateNotifier
    {
        /// <summary>
        /// The provider is dereferenced without a null check, so it must be non-null or every
        /// notification throws a NullReferenceException.
        /// </summary>
        FlatDataProvider _adp;
        /// <summary>
        /// May be null; then only the provider receives notifications.
        /// </summary>
        IDataSourceUpdateNotifier _target;

        public IDataSourceUpdateNotifier Target { get { return this._target; } }

        public FlatDataProviderTargetDataSourceNotifier(FlatDataProvider adp, IDataSourceUpdateNotifier target)
        {
            this._adp = adp;
            this._target = target;
        }

        public void NotifyClearItems()
        {
            // In every method the provider is called before the target.
            this._adp.OnTargetNotifyClearItems();

            if ( this._target != null ) this._target.NotifyClearItems();
        }

        public void NotifyInsertItem(int index, object newItem)
        {
            this._adp.OnTargetNotifyInsertItem( index, newItem);

            if (this._target != null) this._target.NotifyInsertItem(index, newItem);
        }

        public void NotifyRemoveItem(int index, object oldItem)
        {
            this._adp.OnTargetNotifyRemoveItem(index, oldItem);

            if (this._target != null) this._target.NotifyRemoveItem(index, oldItem);
        }

        public void NotifySetItem(int index, object oldItem, object newItem)
        {
            this._adp.OnTargetNotifySetItem(index, oldItem, newItem);

            if (this._target != null) this._target.NotifySetItem(index, oldItem, newItem);
        }

        public void RangeActualized(int startIndex, int endIndex)
        {
            this._adp.OnTargetRangeActualized(startIndex, endIndex);

            // The start and end indexes are passed through without any range checks.
            if (this._target != null) this._target.RangeActualized(startIndex, endIndex);
        }
    }
}
