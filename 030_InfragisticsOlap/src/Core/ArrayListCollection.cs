using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;

namespace Infragistics.Olap.Core
{
	/// <summary>
	/// Represents a collection that implements INotifyCollectionChanged and is backed by an ArrayList and is typed.
	/// </summary>
	public class ArrayListCollection<T> : IList<T>, INotifyCollectionChanged
	{
		/// <summary>
		/// Constructor.
		/// </summary>
		public ArrayListCollection()
		{
			Inner = new ArrayList();
		}

		/// <summary>
		/// The internal ArrayList that backs this collection.
		/// </summary>
		public ArrayList Inner { get; private set; }

		/// <summary>
		/// Fires when the collection is changed.
		/// </summary>
		public event NotifyCollectionChangedEventHandler CollectionChanged;

		/// <summary>
		/// Implements IList.IndexOf
		/// </summary>
		public int IndexOf(T item)
		{
			return Inner.IndexOf(item);
		}

		/// <summary>
		/// Implements IList.Insert.
		/// Triggers the CollectionChanged event.
		/// </summary>
		public void Insert(int index, T item)
		{
			Inner.Insert(index, item);
			TriggerItemAdded(index, item);
		}

		/// <summary>
		/// Implements IList.RemoveAt.
		/// Triggers the CollectionChanged event.
		/// </summary>
		public void RemoveAt(int index)
		{
			T item = (T)Inner[index];
			Inner.RemoveAt(index);
			TriggerItemRemoved(index, item);
		}

		/// <summary>
		/// Implements IList.Item.
		/// </summary>
		public T this[int index]
		{
			get
			{
				return (T)Inner[index];
			}
			set
			{
				Inner[index] = value;
			}
		}

		/// <summary>
		/// Implements ICollection.Add.
		/// Triggers the CollectionChanged event.
		/// </summary>
		public void Add(T item)
		{
			Inner.Add(item);
			TriggerItemAdded(Inner.Count - 1, item);
		}

		/// <summary>
		/// Implements ICollection.Clear.
		/// Triggers the CollectionChanged event.
		/// </summary>
		public void Clear()
		{
			Inner.Clear();
			TriggerClear();
		}

		/// <summary>
		/// Implements ICollection.Contains
		/// </summary>
		public bool Contains(T item)
		{
			return Inner.Contains(item);
		}

		/// <summary>
		/// Implements ICollection.CopyTo
		/// </summary>
		public void CopyTo(T[] array, int arrayIndex)
		{
			Inner.CopyTo(array, arrayIndex);
		}

		/// <summary>
		/// Implements ICollection.Count
		/// </summary>
		public int Count
		{
			get { return Inner.Count; }
		}

		/// <summary>
		/// Implements ICollection.IsReadOnly
		/// </summary>
		public bool IsReadOnly
		{
			get { return false; }
		}

		/// <summary>
		/// Implements ICollection.Remove.
		/// Triggers the CollectionChanged event.
		/// </summary>
		public bool Remove(T item)
		{
			int index = Inner.IndexOf(item);
			if (index >= 0)
			{
				Inner.RemoveAt(index);
				TriggerItemRemoved(index, item);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Returns a strongly typed enumerator for this collection.
		/// </summary>
		private IEnumerable<T> Enumerate()
		{
			foreach (T item in Inner)
			{
				yield return item;
			}
		}

		#region IEnumerable<T> Members

		/// <summary>
		/// Implements IEnumerable.GetEnumerator.
		/// Returns a typed enumerator to speed things up.
		/// </summary>
		public IEnumerator<T> GetEnumerator()
		{
			return Enumerate().GetEnumerator();
		}

		#endregion

		#region IEnumerable Members

		/// <summary>
		/// Implements IEnumerable.GetEnumerator.
		/// </summary>
		IEnumerator IEnumerable.GetEnumerator()
		{
			return GetEnumerator();
		}

		#endregion

		/// <summary>
		/// Helps to raise the collection changed event.
		/// </summary>
		private void TriggerItemAdded(int index, T item)
		{
		    var col = CollectionChanged;
			if (col != null)
			{
				var args = new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, item, index);
				col(this, args);
			}
		}

		/// <summary>
		/// Helps to raise the collection changed event.
		/// </summary>
		private void TriggerItemRemoved(int index, T item)
		{
            var col = CollectionChanged;
            if (col != null)
			{
				var args = new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Remove, item, index);
                col(this, args);
			}
		}

		/// <summary>
		/// Helps to raise the collection changed event.
		/// </summary>
		private void TriggerClear()
		{
            var col = CollectionChanged;
            if (col != null)
			{
				var args = new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset, (IList)null, -1);
                col(this, args);
			}
		}
	}
}
