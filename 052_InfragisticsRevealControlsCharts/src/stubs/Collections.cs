// Stands in for the vendor core's wrapper collections (ObservableCollectionWrapper, AdapterNotifyCollection):
// a public list whose items are converted to and from the items of an implementation list; written from
// TreemapNodeStyleMappingCollection.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace Infragistics.Reveal.Collections
{
    public class ObservableCollectionWrapper<T> : Collection<T>
    {
        internal ObservableCollectionWrapper(IList<T> items)
            : base(items)
        {
        }
    }

    internal class AdapterNotifyCollection<TExternal, TInternal> : IList<TExternal>
    {
        private readonly IList<TInternal> _items;
        private readonly Func<TInternal, TExternal> _toExternal;
        private readonly Func<TExternal, TInternal> _toInternal;

        public AdapterNotifyCollection(IList<TInternal> items, Func<TInternal, TExternal> toExternal, Func<TExternal, TInternal> toInternal)
        {
            _items = items;
            _toExternal = toExternal;
            _toInternal = toInternal;
        }

        public TExternal this[int index]
        {
            get { return _toExternal(_items[index]); }
            set { _items[index] = _toInternal(value); }
        }

        public int Count { get { return _items.Count; } }

        public bool IsReadOnly { get { return _items.IsReadOnly; } }

        public void Add(TExternal item) { _items.Add(_toInternal(item)); }

        public void Clear() { _items.Clear(); }

        public bool Contains(TExternal item) { return _items.Contains(_toInternal(item)); }

        public void CopyTo(TExternal[] array, int arrayIndex) { this.ToList().CopyTo(array, arrayIndex); }

        public IEnumerator<TExternal> GetEnumerator() { return _items.Select(_toExternal).GetEnumerator(); }

        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

        public int IndexOf(TExternal item) { return _items.IndexOf(_toInternal(item)); }

        public void Insert(int index, TExternal item) { _items.Insert(index, _toInternal(item)); }

        public bool Remove(TExternal item) { return _items.Remove(_toInternal(item)); }

        public void RemoveAt(int index) { _items.RemoveAt(index); }
    }
}
