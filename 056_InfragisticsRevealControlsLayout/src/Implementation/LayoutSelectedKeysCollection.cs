/*
 * Holds the selected row keys as an observable collection and keeps two dictionaries that mirror
 * it, key to position and position to key, so a key's position can be found without a linear scan.
 * The constructor registers OnCollectionChanged as a listener, and each collection change goes
 * through it to update both caches: appends extend them, removals shift later positions down, and
 * any other action rebuilds them from Items. AddRange appends many keys while raising one Add
 * notification. GetKeyIndex reads the cache when EnableCaching is set and falls back to IndexOf
 * otherwise.
 */
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    #region Using Directives

    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Collections.Specialized;
    using System.ComponentModel;

    #endregion // Using Directives

    [System.Runtime.CompilerServices.DontHide]
    [System.Runtime.CompilerServices.XamWidget]
    [System.Runtime.CompilerServices.UwpWidget]
    [System.Runtime.CompilerServices.WpfWidget]
    internal class LayoutSelectedKeysCollection : SyncableObservableCollection<LayoutPrimaryKeyValue>, System.Runtime.CompilerServices.IWidgetInternalObject
    {
        #region Constructors

        public LayoutSelectedKeysCollection()
        {
            this._enableCaching = true;
            this._indexCache = new System.Collections.Generic.Dictionary<LayoutPrimaryKeyValue, int>();
            this._keyCache = new System.Collections.Generic.Dictionary<int, LayoutPrimaryKeyValue>();
            this.AddListener(new NotifyCollectionChangedEventHandler(this.OnCollectionChanged));
        }

        #endregion // Constructors

        #region Properties

        /// <summary>
        /// EnableCaching only decides whether GetKeyIndex reads the caches; OnCollectionChanged
        /// keeps them updated either way.
        /// </summary>
        private bool _enableCaching;
        private Dictionary<LayoutPrimaryKeyValue, int> _indexCache;
        private Dictionary<int, LayoutPrimaryKeyValue> _keyCache;

        public bool SuppressCollectionChange
        {
            get;
            set;
        }

        internal bool EnableCaching
        {
            get { return this._enableCaching; }
            set { this._enableCaching = value; }
        }

        #region ExternalObject

        internal Infragistics.Reveal.Controls.Layouts.LayoutSelectedKeysCollection ExternalObject;

        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
        {
            get
            {
                return this.ExternalObject ?? this.CreateExternalObject();
            }
        }

        internal virtual Infragistics.Reveal.Controls.Layouts.LayoutSelectedKeysCollection CreateExternalObject()
        {
            var obj = new Infragistics.Reveal.Controls.Layouts.LayoutSelectedKeysCollection(this);
            obj.OnImplementation_PropertyChanged(string.Empty);
            return obj;
        }

        #endregion // ExternalObject

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Keys are looked up through LayoutPrimaryKeyValue.Equals and GetHashCode, so keys with
        /// equal values share one cache slot, and Dictionary.Add throws if such a duplicate is
        /// appended.
        /// </summary>
        private void OnCollectionChanged(object sender, NotifyCollectionChangedEventArgs args)
        {
            switch (args.Action)
            {
                case NotifyCollectionChangedAction.Add:

                    for (int i = 0; i < args.NewItems.Count; i++)
                    {
                        // Assumes new items were appended at the end: with Count 5 after adding 2
                        // items, they get positions 3 and 4.
                        int index = this.Count - args.NewItems.Count + i;
                        LayoutPrimaryKeyValue key = (LayoutPrimaryKeyValue)args.NewItems[i];
                        this._indexCache.Add(key, index);
                        this._keyCache.Add(index, key);
                    }
                    break;
                case NotifyCollectionChangedAction.Remove:
                    for (int i = 0; i < args.OldItems.Count; i++)
                    {
                        LayoutPrimaryKeyValue key = (LayoutPrimaryKeyValue)args.OldItems[i];

                        // A removed key that is not in the cache leaves both dictionaries
                        // untouched.
                        if (this._indexCache.ContainsKey(key))
                        {
                            int index = this._indexCache[key];
                            this._keyCache.Remove(index);
                            this._indexCache.Remove(key);

                            // Count has already dropped by one, so the old last position equals
                            // Count and the bound is Count + 1. For example, removing B from A, B,
                            // C, D leaves Count 3; m runs from 2 to 3, moving C to 1 and D to 2.
                            for (int m = index + 1; m < this.Count + 1; m++)
                            {
                                if (this._keyCache.ContainsKey(m))
                                {
                                    LayoutPrimaryKeyValue key2 = this._keyCache[m];
                                    this._keyCache.Remove(m);
                                    this._keyCache.Add(m - 1, key2);
                                    this._indexCache[key2] = m - 1;
                                }
                            }
                        }
                    }
                    break;
                case NotifyCollectionChangedAction.Reset:
                case NotifyCollectionChangedAction.Replace:
                case NotifyCollectionChangedAction.Move:
                default:
                    // For every other action both caches are cleared and rebuilt from Items in
                    // order, so they match the collection again whatever the change was.
                    this._indexCache.Clear();
                    this._keyCache.Clear();
                    for (int i = 0; i < this.Items.Count; i++)
                    {
                        this._indexCache.Add(this.Items[i], i);
                        this._keyCache.Add(i, this.Items[i]);
                    }
                    break;
            }
        }

        internal void AddRange(IEnumerable<LayoutPrimaryKeyValue> keys)
        {
            // Keeps the old count as the starting index reported in the Add notification, which
            // lines up with the positions the Add handler computes from Count.
            int index = base.Items.Count;
            foreach (LayoutPrimaryKeyValue key in keys)
            {
                // Items are appended directly, so no per-item notification fires; the single event
                // below updates the caches once for the whole batch.
                this.Items.Add(key);
            }
            this.OnPropertyChanged(new PropertyChangedEventArgs("Count"));
            this.OnPropertyChanged(new PropertyChangedEventArgs("Item[]"));
            // keys is enumerated a second time here, so it must yield the same items as in the
            // loop above for the event to match what was appended.
            NotifyCollectionChangedEventArgs e = new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, new List<LayoutPrimaryKeyValue>(keys), index);
            this.OnCollectionChanged(e);
        }

        internal int GetKeyIndex(LayoutPrimaryKeyValue key)
        {
            if (this.EnableCaching)
            {
                // An absent key gives -1, the same result IndexOf returns.
                if(this._indexCache.ContainsKey(key))
                {
                    return this._indexCache[key];
                }
                else
                {
                    return -1;
                }
            }
            return base.IndexOf(key);
        }

        #endregion // Methods
    }
}
