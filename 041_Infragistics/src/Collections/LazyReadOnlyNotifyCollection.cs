using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;

namespace Infragistics.Collections
{
    /// <summary>
    /// A read-only collection in which sending all notifications is delayed until the collection is actually used.
    /// </summary>
    /// <typeparam name="T">The type stored in the collection.</typeparam>
    internal abstract class LazyReadOnlyNotifyCollection<T> :
        IList<T>, IList,
        INotifyCollectionChanged, INotifyPropertyChanged, ISupportPropertyChangeNotifications
    {
        #region Member Variables

        /// <summary>
        /// One shared Reset args instance serves every collection, since it carries no per-change
        /// data.
        /// </summary>
        static readonly NotifyCollectionChangedEventArgs ResetArgs = new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset);

        List<T> _items;
        PropertyChangedEventHandler _propertyChangedHandler;
        PropertyChangeListenerList _propChangeListeners;
        int _version;

        /// <summary>
        /// Starts dirty so the first read fills the list through VerifyList.
        /// </summary>
        bool _isDirty = true;

        #endregion // Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="LazyReadOnlyNotifyCollection&lt;T&gt;"/> class.
        /// </summary>
        protected LazyReadOnlyNotifyCollection()
        {
            _propChangeListeners = new PropertyChangeListenerList();
            _items = new List<T>();
        }

        #endregion // Constructor

        #region Indexer override

        /// <summary>
        /// Returns the item at the specified index.
        /// </summary>
        public T this[int index]
        {
            get
            {
                this.VerifyList();
                return _items[index];
            }
        }

        #endregion // Indexer override

        #region Items property

        /// <summary>
        /// Gets the list of collected items.
        /// </summary>
        /// <remarks>
        /// The property should be used within the underlying list only and should never be exposed. The list contents
        /// should be recollected on-demand via the <see cref="VerifyList"/> method.
        /// </remarks>
        /// <value>The items.</value>
        protected IList<T> Items
        {
            get { return _items; }
        }

        #endregion // Items property

        #region IsDirty

        /// <summary>
        /// Gets a value indicating whether this instance is dirty.
        /// </summary>
        /// <value><c>true</c> if this instance is dirty; otherwise, <c>false</c>.</value>
        protected bool IsDirty
        {
            get { return _isDirty; }
        }

        #endregion // IsDirty

        #region VerifyList method

        /// <summary>
        /// Refills the <see cref="Items"/> list with the collected items.
        /// </summary>
        protected abstract void VerifyList(IList<T> list);

        /// <summary>
        /// Verifies this instance.
        /// </summary>
        protected void VerifyList()
        {
            // The flag is cleared before refilling, so a read from inside the derived VerifyList
            // does not refill recursively.
            if (_isDirty)
            {
                _isDirty = false;
                this.VerifyList(_items);
            }
        }

        #endregion // VerifyList method

        #region NotifyListeners

        /// <summary>
        /// Forwards a change to the registered property-change listeners with this collection as
        /// the source.
        /// </summary>
        internal void NotifyListeners(object sender, string property, object extraInfo)
        {
            OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        internal virtual void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            if (null != _propChangeListeners)
                ListenerList.RaisePropertyChanged<object, string>(this._propChangeListeners, sender, property, extraInfo);
        }

        #endregion // NotifyListeners

        #region DirtyCollection method

        /// <summary>
        /// Occurs when the collection needs to be re-validated.
        /// </summary>
        protected virtual void DirtyCollection()
        {
            // Bumping the version makes any open enumerator throw on its next step.
            _version++;
            _isDirty = true;

            // This needs to notify after making sure the dirty flag is true. 
            //
            NotifyReset();
        }

        #endregion // DirtyCollection method

        #region SubObjectPropertyChanged event related

        /// <summary>
        /// Generates the property changed event.
        /// </summary>
        protected void NotifyReset()
        {
            // Only a Reset is ever raised, since the real changes are unknown until the list is
            // collected again.
            this.OnCollectionChanged(ResetArgs);

            this.OnPropertyChanged("Count");
            // "Item[]" is the name WPF-style bindings expect for indexer changes.
            this.OnPropertyChanged("Item[]");
        }

        #region OnCollectionChanged

        /// <summary>
        /// Called when the contents of the collection have changed.
        /// </summary>
        /// <param name="e">The event arguments that describe the change.</param>
        protected virtual void OnCollectionChanged(NotifyCollectionChangedEventArgs e)
        {
            NotifyCollectionChangedEventHandler handler = this.CollectionChanged;

            if (null != handler)
                handler(this, e);

            // The action name is passed as the property and the event args as extra info to the
            // listener list.
            this.NotifyListeners(this, e.Action.ToString(), e);
        }

        #endregion // OnCollectionChanged

        #region OnPropertyChanged

        /// <summary>
        /// Raises the <see cref="INotifyPropertyChanged.PropertyChanged"/> event.
        /// </summary>
        /// <param name="propertyName">The name of the property that changed.</param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            PropertyChangedEventHandler handler = _propertyChangedHandler;

            if (null != handler)
                handler(this, new PropertyChangedEventArgs(propertyName));

            NotifyListeners(this, propertyName, null);
        }

        #endregion // OnPropertyChanged

        #endregion // SubObjectPropertyChanged event related

        #region ISupportPropertyChangeListeners implementation

        void ITypedSupportPropertyChangeNotifications<object, string>.AddListener(ITypedPropertyChangeListener<object, string> listener, bool useWeakReference)
        {
            this._propChangeListeners.Add(listener, useWeakReference);
        }

        void ITypedSupportPropertyChangeNotifications<object, string>.RemoveListener(ITypedPropertyChangeListener<object, string> listener)
        {
            this._propChangeListeners.Remove(listener);
        }

        #endregion // ISupportPropertyChangeListeners implementation

        #region INotifyPropertyChanged members

        event PropertyChangedEventHandler INotifyPropertyChanged.PropertyChanged
        {
            // The event uses a field of its own because it is implemented explicitly for
            // INotifyPropertyChanged.
            add { _propertyChangedHandler = (PropertyChangedEventHandler)Delegate.Combine(_propertyChangedHandler, value); }
            remove { _propertyChangedHandler = (PropertyChangedEventHandler)Delegate.Remove(_propertyChangedHandler, value); }
        }

        #endregion // INotifyPropertyChanged members

        #region INotifyCollectionChanged members

        /// <summary>
        /// Occurs when the collection changes.
        /// </summary>
        public event NotifyCollectionChangedEventHandler CollectionChanged;

        #endregion // INotifyCollectionChanged members

        #region IEnumerable<T> members

        #region GetEnumerator

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        /// <summary>
        /// Returns an enumerator that iterates through the collection.
        /// </summary>
        /// <returns>An <see cref="IEnumerator&amp;lt;T&amp;gt;"/> that can be used to iterate through the collection.</returns>
        public IEnumerator<T> GetEnumerator()
        {
            // The enumerator refills the list at creation and then reads through the indexer.
            return new Enumerator(this);
        }

        #endregion // GetEnumerator

        #endregion // IEnumerable<T> members

        #region ICollection<T> members

        #region Add

        void ICollection<T>.Add(T item)
        {
            // Every mutating member throws; the contents change only through the derived
            // VerifyList and DirtyCollection.
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        #endregion // Add

        #region Clear

        void ICollection<T>.Clear()
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        #endregion // Clear

        #region Contains

        /// <summary>
        /// Determines whether the collection contains the specified item.
        /// </summary>
        /// <param name="item">The item to locate.</param>
        /// <returns><c>true</c> if the item is in the collection; otherwise, <c>false</c>.</returns>
        public bool Contains(T item)
        {
            this.VerifyList();
            return _items.Contains(item);
        }

        bool IList.Contains(object value)
        {
            this.VerifyList();
            return ((IList)_items).Contains(value);
        }

        #endregion // Contains

        #region CopyTo

        void ICollection<T>.CopyTo(T[] array, int arrayIndex)
        {
            this.VerifyList();
            _items.CopyTo(array, arrayIndex);
        }

        void ICollection.CopyTo(Array array, int index)
        {
            this.VerifyList();
            ((ICollection)_items).CopyTo(array, index);
        }

        #endregion // CopyTo

        #region Count

        /// <summary>
        /// Gets the number of items.
        /// </summary>
        public virtual int Count
        {
            get
            {
                this.VerifyList();
                return _items.Count;
            }
        }

        #endregion // Count

        #region IsReadOnly

        bool ICollection<T>.IsReadOnly
        {
            get { return true; }
        }

        #endregion // IsReadOnly

        #region IsSynchronized

        bool ICollection.IsSynchronized
        {
            get { return false; }
        }

        #endregion // IsSynchronized

        #region Remove

        bool ICollection<T>.Remove(T item)
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
            return false;
        }

        #endregion // Remove

        #region SyncRoot

        object ICollection.SyncRoot
        {
            // The inner list serves as the sync root; the collection is not synchronized.
            get { return _items; }
        }

        #endregion // SyncRoot

        #endregion // ICollection<T> members

        #region IList<T> members

        #region IndexOf

        /// <summary>
        /// Gets the index of the specified item.
        /// </summary>
        /// <param name="item">The item whose index is to be returned.</param>
        /// <returns>The index of the item or -1 if the item is not in the collection.</returns>
        public int IndexOf(T item)
        {
            this.VerifyList();
            return _items.IndexOf(item);
        }

        int IList.IndexOf(object value)
        {
            this.VerifyList();
            return ((IList)_items).IndexOf(value);
        }

        #endregion // IndexOf

        #region Insert

        void IList<T>.Insert(int index, T item)
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        void IList.Insert(int index, object value)
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        #endregion // Insert

        #region IsFixedSize

        bool IList.IsFixedSize
        {
            // Reports false although the collection is read-only, because its size still changes
            // when it is refilled.
            get { return false; }
        }

        #endregion // IsFixedSize

        #region IsReadOnly

        bool IList.IsReadOnly
        {
            get { return true; }
        }

        #endregion // IsReadOnly

        #region Remove

        void IList.Remove(object value)
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        #endregion // Remove

        #region RemoveAt

        void IList<T>.RemoveAt(int index)
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        void IList.RemoveAt(int index)
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        #endregion // RemoveAt

        #region Item

        T IList<T>.this[int index]
        {
            get { return this[index]; }
            set { CoreUtilities.RaiseReadOnlyCollectionException(); }
        }

        object IList.this[int index]
        {
            get { return this[index]; }
            set { CoreUtilities.RaiseReadOnlyCollectionException(); }
        }

        #endregion // Item

        #region Add

        int IList.Add(object value)
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
            return -1;
        }

        #endregion // Add

        #region Clear

        void IList.Clear()
        {
            CoreUtilities.RaiseReadOnlyCollectionException();
        }

        #endregion // Clear

        #endregion // IList<T> members

        #region Enumerator class

        /// <summary>
        /// Enumerator for the collection.
        /// </summary>
        private class Enumerator : IEnumerator<T>
        {
            LazyReadOnlyNotifyCollection<T> _collection;
            int _version;
            T _current;
            int _index;

            internal Enumerator(LazyReadOnlyNotifyCollection<T> collection)
            {
                _collection = collection;
                _collection.VerifyList();
                // The version is taken after the refill, so a refill at this point does not count
                // as a change.
                _version = collection._version;

                Reset();
            }

            private void ThrowIfVersionChanged()
            {
                // Throws once DirtyCollection has run since creation, even though the items may be
                // the same.
                if (_version != _collection._version)
                    throw new System.InvalidOperationException();
            }

            public void Dispose()
            {
            }

            object IEnumerator.Current
            {
                get { return this.Current; }
            }

            public bool MoveNext()
            {
                this.ThrowIfVersionChanged();

                // Count and the indexer refill the list if it is dirty, but a dirty collection
                // also bumped the version, so the check above throws first.
                if (_index < _collection.Count)
                {
                    _current = _collection[_index];
                    _index++;
                    return true;
                }

                // Pins the index at the end, so repeated calls after the end keep returning false.
                _index = _collection.Count;
                _current = default(T);
                return false;
            }


            public void Reset()
            {
                // Reset also throws after a change, so a stale enumerator cannot be reused; a new
                // one is needed.
                ThrowIfVersionChanged();

                _index = 0;
                _current = default(T);
            }

            public T Current
            {
                get { return _current; }
            }

        } // Enumerator class

        #endregion // Enumerator class
    }
}
