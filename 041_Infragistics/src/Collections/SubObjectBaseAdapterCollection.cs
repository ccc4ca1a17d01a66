using Infragistics.Shared;
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;

namespace Infragistics.Collections
{
    /// <summary>
    /// An <see cref="AdapterNotifyCollection{TItem, TNative}"/> specifically for the case where <c>TItem</c> is a <see cref="SubObjectBase"/> and <c>TNative</c> is not.
    /// </summary>
    /// <typeparam name="TWrapper">Must be a <see cref="SubObjectBase"/> and the collection's item type.</typeparam>
    /// <typeparam name="TItem">The native, underlying collection type.</typeparam>
    internal class SubObjectBaseAdapterCollection<TWrapper, TItem> : AdapterNotifyCollection<TWrapper, TItem>
        where TWrapper : SubObjectBase
    {
        /// <summary>
        /// If items get removed entirely, they should be cleaned up properly.
        /// </summary>
        private HashSet<TWrapper> _lastItems;

        /// <summary>
        /// Notifies the end-user of our container when a child's prop changes occur.
        /// </summary>
        private readonly Action<PropChangeInfo> _onItemPropChanged;

        /// <summary>
        /// Constructs a new adapter that can integrate a native, non-INotifyCollectionChanged collection with the UCL's property change notification protocol.
        /// </summary>
        /// <param name="source">The native collection to wrap.</param>
        /// <param name="toWrapperCallback">Allows an external agent to more finely control the conversion from source to wrapped object and vice versa.</param>
        /// <param name="toItemCallback">Allows an external agent to more finely control the conversion from source to wrapped object and vice versa.</param>
        /// <param name="onItemPropChanged">Callback that gets executed whenever a child's prop changes.</param>
        internal SubObjectBaseAdapterCollection(IList<TItem> source, Func<TItem, TWrapper> toWrapperCallback, Func<TWrapper, TItem> toItemCallback, Action<PropChangeInfo> onItemPropChanged)
            : base(source, toWrapperCallback, toItemCallback) { _onItemPropChanged = onItemPropChanged; }

        /// <inheritdoc />
        public override void Initialize(IList<TItem> source)
        {
            // Detaches from the previous source before attaching to the new one, so
            // re-initializing never leaves a double or stale subscription.
            INotifyCollectionChanged changeableSource = this.Source as INotifyCollectionChanged;
            if (changeableSource != null)
                changeableSource.CollectionChanged -= this.OnSourceCollectionChanged;

            changeableSource = source as INotifyCollectionChanged;
            if (changeableSource != null)
                changeableSource.CollectionChanged += this.OnSourceCollectionChanged;

            // Runs before base.Initialize, so item prop-change handlers are wired for the new
            // source before the base class takes it over.
            this.VerifyCollectionItems(source);
            base.Initialize(source);
        }

        /// <summary>
        /// Verifies the given collection items.
        /// </summary>
        /// <remarks>We must reflect the differences of the items into our hashset.</remarks>
        /// <param name="source">The collection that we need to verify.</param>
        private void VerifyCollectionItems(IList<TItem> source)
        {
            // Created on first use because Initialize can run from the base constructor before
            // field initializers of this class would apply.
            if (this._lastItems == null)
                this._lastItems  = new HashSet<TWrapper>();

            // A null source counts as empty, which unhooks every previously tracked item.
            TWrapper[] wrappers = source == null ? new TWrapper[0] : source.Select(i => this.GetWrapper(i)).ToArray();
            foreach (var item in wrappers)
            {
                // Hooks only items new since the last check, so an item kept across changes is
                // never subscribed twice.
                if(!this._lastItems.Contains(item))
                    item.SubObjectPropChanged += this.OnItemSubObjectPropChanged;
            }

            // After this, _lastItems holds just the items that left the source, and these get
            // unhooked.
            this._lastItems.ExceptWith(wrappers);
            foreach (var item in _lastItems)
                item.SubObjectPropChanged -= this.OnItemSubObjectPropChanged;

            // The tracked set is rebuilt to match the current wrappers for the next comparison.
            this._lastItems.Clear();
            foreach (var item in wrappers)
                this._lastItems.Add(item);
        }

        /// <summary>
        /// Invoked when a child has a prop change.
        /// </summary>
        /// <param name="i">The prop change.</param>
        private void OnItemSubObjectPropChanged(PropChangeInfo i) { _onItemPropChanged.Invoke(i); }
        /// <summary>
        /// Invoked when the <see cref="AdapterNotifyCollection{TItem, TNative}.Source"/> collection changes its items.
        /// </summary>
        /// <param name="sender">The source of the method call.</param>
        /// <param name="e">The notification of the collection change.</param>
        private void OnSourceCollectionChanged(object sender, NotifyCollectionChangedEventArgs e) { this.VerifyCollectionItems(this.Source); }
    }

}
