/*
 * Keeps two public observable collections, one of data series and one of adapter rules, in step
 * with the internal collections they wrap, in both directions. Each wrapper overrides the
 * ObservableCollection hooks to apply a change to itself and then to Inner. Its handler for
 * Inner's CollectionChanged replays Inner's changes on itself. Two flags stop each side from
 * echoing a change back: one is set while writing to Inner, so the handler skips the resulting
 * event, and the other while replaying Inner's change, so the overrides don't write it back. The
 * rule collection repeats the series logic for a different item type.
 */
using System;
using System.Collections.ObjectModel;
using System.Collections.Specialized;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters
{
    /// <summary>
    /// A collection of <see cref="DataSeries"/>.
    /// </summary>
    public class DataSeriesCollection : ObservableCollection<DataSeries>
    {
        /// <summary>
        /// Set while Inner_CollectionChanged replays a change from Inner onto this list; every
        /// override checks it so that a replayed change is not written back to Inner.
        /// </summary>
        bool _ignoreExternalChanges;
        /// <summary>
        /// Set while an override writes to Inner; the handler returns at once, so the event raised
        /// by that write is not applied to this list a second time.
        /// </summary>
        bool _ignoreInternalChanges;

        internal DataSeriesCollection(Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation.DataSeriesCollection inner)
        {
            this.Inner = inner;
            // Every later change raised by Inner reaches this list through the handler, unless
            // _ignoreInternalChanges is set at that moment.
            this.Inner.CollectionChanged += Inner_CollectionChanged;
        }

        /// <summary>
        /// Mirrors changes made directly on Inner into this collection. Move is not mirrored
        /// here, so after one this list can differ from Inner.
        /// </summary>
        private void Inner_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (this._ignoreInternalChanges)
                return;

            // Raised before any edit so the Insert, RemoveAt, Clear and Add calls below only
            // update this list and notify its own observers.
            _ignoreExternalChanges = true;
            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Add:
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            // New items go to consecutive positions from the event's start index;
                            // two items added at index 3 land at positions 3 and 4.
                            this.Insert(i + e.NewStartingIndex, (DataSeries)e.NewItems[i]);
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Remove:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            // Removing at the same index Count times works because each removal
                            // shifts the following items down; removing two items from index 5
                            // calls RemoveAt(5) twice.
                            this.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Replace:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            // A replacement is applied as a removal of the old items followed by
                            // an insertion of the new ones, so observers of this list see a remove
                            // and an add rather than a replace.
                            this.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            this.Insert(i + e.NewStartingIndex, (DataSeries)e.NewItems[i]);
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Move:
                    break;
                case NotifyCollectionChangedAction.Reset:
                    // Clear goes through ClearItems, which leaves Inner alone because
                    // _ignoreExternalChanges is set; every item of Inner is then copied in order,
                    // making both lists equal again.
                    this.Clear();
                    foreach (DataSeries item in this.Inner)
                        this.Add(item);
                    break;
            }
            // Cleared so that edits made directly on this list flow to Inner again.
            _ignoreExternalChanges = false;
        }

        internal Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation.DataSeriesCollection Inner { get; set; }

        #region Inherited Methods

        protected override void ClearItems()
        {
            // Unlike the other overrides, this one clears Inner before clearing its own items.
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                Inner.Clear();
                this._ignoreInternalChanges = false;
            }

            base.ClearItems();
        }

        protected override void InsertItem(int index, DataSeries item)
        {
            // This list changes first, so its observers see the new item before Inner is updated.
            base.InsertItem(index, item);
            if (!this._ignoreExternalChanges)
            {
                // Setting the flag around the write makes the handler ignore any event Inner
                // raises for this insert.
                this._ignoreInternalChanges = true;
                if (item == null)
                    Inner.Insert(index, null);
                else
                    Inner.Insert(index, item);
                this._ignoreInternalChanges = false;
            }
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                // The same index is used on both lists, which matches the same item only while the
                // two lists hold items in the same order.
                Inner.RemoveAt(index);
                this._ignoreInternalChanges = false;
            }
        }

        protected override void SetItem(int index, DataSeries item)
        {
            base.SetItem(index, item);
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                // Assigning through Inner's indexer replaces the item at the same position rather
                // than inserting one.
                if (item == null)
                    Inner[index] = null;
                else
                    Inner[index] = item;
                this._ignoreInternalChanges = false;
            }
        }

        protected override void MoveItem(int oldIndex, int newIndex)
        {
            base.MoveItem(oldIndex, newIndex);
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                // A move made on this list is passed to Inner, while a move raised by Inner is not
                // replayed here.
                Inner.Move(oldIndex, newIndex);
                this._ignoreInternalChanges = false;
            }
        }

        #endregion
    }


    /// <summary>
    /// A collection of <see cref="IDataSeriesAdapterRule"/>.
    /// </summary>
    public class DataSeriesAdapterRuleCollection : ObservableCollection<IDataSeriesAdapterRule>, INotifyCollectionChanged
    {
        /// <summary>
        /// Same roles as in DataSeriesCollection: this one blocks writes back to Inner while
        /// Inner's changes are replayed, the next one blocks replay while this collection writes to
        /// Inner.
        /// </summary>
        bool _ignoreExternalChanges;
        bool _ignoreInternalChanges;
        internal DataSeriesAdapterRuleCollection(Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation.DataSeriesAdapterRuleCollection inner)
        {
            this.Inner = inner;
            // Changes to the rules in Inner reach this list only through this subscription.
            this.Inner.CollectionChanged += Inner_CollectionChanged;
        }

        /// <summary>
        /// Does the same job as the handler in DataSeriesCollection, applied to rules. A Move
        /// coming from Inner is likewise not mirrored.
        /// </summary>
        private void Inner_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (this._ignoreInternalChanges)
                return;

            _ignoreExternalChanges = true;
            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Add:
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            // Rules added to Inner are inserted from NewStartingIndex onward, one
                            // position per item.
                            this.Insert(i + e.NewStartingIndex, (IDataSeriesAdapterRule)e.NewItems[i]);
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Remove:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            // Each removal shifts later rules down, so the start index stays valid
                            // for every iteration.
                            this.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Replace:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            this.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            this.Insert(i + e.NewStartingIndex, (IDataSeriesAdapterRule)e.NewItems[i]);
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Move:
                    break;
                case NotifyCollectionChangedAction.Reset:
                    // Rebuilds this list from Inner after a reset without writing anything back,
                    // because _ignoreExternalChanges is set.
                    this.Clear();
                    foreach (IDataSeriesAdapterRule item in this.Inner)
                        this.Add(item);
                    break;
            }
            _ignoreExternalChanges = false;
        }

        internal Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation.DataSeriesAdapterRuleCollection Inner { get; set; }

        #region Methods

        protected override void ClearItems()
        {
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                // Inner is emptied first, with the handler muted so the reset event it raises is
                // not replayed here.
                Inner.Clear();
                this._ignoreInternalChanges = false;
            }

            base.ClearItems();
        }

        protected override void InsertItem(int index, IDataSeriesAdapterRule item)
        {
            base.InsertItem(index, item);
            if (!this._ignoreExternalChanges)
            {
                // Written to Inner at the same index that this list just used.
                this._ignoreInternalChanges = true;
                if (item == null)
                    Inner.Insert(index, null);
                else
                    Inner.Insert(index, item);
                this._ignoreInternalChanges = false;
            }
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                // Removes the rule at the matching position in Inner.
                Inner.RemoveAt(index);
                this._ignoreInternalChanges = false;
            }
        }

        protected override void SetItem(int index, IDataSeriesAdapterRule item)
        {
            base.SetItem(index, item);
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                if (item == null)
                    Inner[index] = null;
                else
                    Inner[index] = item;
                this._ignoreInternalChanges = false;
            }
        }

        protected override void MoveItem(int oldIndex, int newIndex)
        {
            base.MoveItem(oldIndex, newIndex);
            if (!this._ignoreExternalChanges)
            {
                this._ignoreInternalChanges = true;
                // Keeps the order of rules in Inner the same as in this list after a move made
                // here.
                Inner.Move(oldIndex, newIndex);
                this._ignoreInternalChanges = false;
            }
        }

        #endregion
    }
}
