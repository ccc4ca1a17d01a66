/*
 * Keeps a keyed set of drop area items between calls: CacheItems stores or replaces entries,
 * TryGetItem looks them up by key, and ClearCache drops the whole dictionary so lookups fail until
 * items are cached again.
 */
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    /// <summary>
    /// An object used to cache items for a particular <see cref="UltraPivotGridDropAreaDataElement"/>.
    /// </summary>
    internal class DropAreaItemCache
    {
        #region Member Variables 

        private Dictionary<string, PivotGridDropAreaItem> items;

        #endregion //Member Variables

        #region Methods

        public bool HasCachedItems
        {
            get { return this.items != null && this.items.Count > 0; }
        }

        public void CacheItems(IEnumerable<PivotGridDropAreaItem> items)
        {
            // Any old entry under the same key is removed first, and the item is added again only
            // if ShouldSerialize returns true, so an item that no longer serializes drops out; of
            // duplicate keys in one call, the last wins.
            foreach (PivotGridDropAreaItem item in items)
            {
                string key = item.Key;

                if (null == this.items)
                    this.items = new Dictionary<string, PivotGridDropAreaItem>();
                else if (this.items.ContainsKey(key))
                    this.items.Remove(key);

                if (item.ShouldSerialize())
                    this.items.Add(key, item);
            }
        }

        public void ClearCache()
        {
            this.items = null;
        }

        public bool TryGetItem(string key, out PivotGridDropAreaItem item)
        {
            item = null;
            if (this.items == null)
                return false;

            return this.items.TryGetValue(key, out item);
        }

        #endregion //Methods
    }
}
