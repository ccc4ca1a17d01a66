using System;
using System.Collections;
using System.Collections.Generic;
using System.Security.Permissions;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Internal;

namespace Infragistics.Win.UltraWinPivotGrid.Data
{
	/// <summary>
	/// Defines an interface for generic collection that defines its size in the constructor and
	/// that doesn't alter the collection content after construction.
	/// </summary>
	/// <typeparam name="T">Type of items in the collection</typeparam>
	public abstract class ImmutableIndexedCollectionBase<T> : SubObjectBase, IEnumerable<T>, IDisposable where T : SubObjectBase
	{
		#region Private Vars

		/// <summary>
		/// Slots start out null and are filled lazily by GetItemAt, so a null entry means the item
		/// has not been created yet; the array length never changes after construction.
		/// </summary>
		private T[] list;

		#endregion Private Vars

		#region Abstract methods

		/// <summary>
		/// When overriden by a concrete type, creates an item at the specified index.
		/// </summary>
		/// <param name="index">Index to create the object at.</param>
		/// <param name="forceCreate">Whether a new item should be created if the physical item corresponding to 
		/// the index can't be created.</param>
		protected abstract T CreateItem( int index, bool forceCreate );

		#endregion Abstract methods

		#region Non-public properties

		internal T[] List
		{
			get { return this.list; }
			set { this.list = value; }
		}

		internal bool Locked
		{
			get;
			set;
		}


		#endregion //Non-public properties

		#region Protected Methods

		/// <summary>
		/// A negative count is rejected here so that Count, which is the array length, is never
		/// negative; a count of zero gives an empty collection whose indexer always throws.
		/// </summary>
		internal ImmutableIndexedCollectionBase(int count) : base()
		{
			if (count < 0)
				throw new ArgumentException();

			this.list = new T[count];
		}

		#endregion Protected Methods

		#region Public Properties

		/// <summary>
		/// Returns the number of items in the collection.
		/// </summary>
		public int Count
		{
			get { return this.list.Length; }
		}

		/// <summary>
		/// Returns the item at the specified index.
		/// </summary>
		/// <param name="index">Index of the item in the collection. Must be in range <code>0 &lt;= index &lt; Count</code>. </param>
		/// <param name="create">Whether a new item should be created if the physical item corresponding to 
		/// the index can't be created.</param>
		/// <returns></returns>
		public T this[int index, bool create = true]
		{
			get
			{
				int count = this.Count;

				if (index < 0 || index >= count)
					throw new IndexOutOfRangeException();

				// With create false, CreateItem may return null, in which case the slot stays null
				// and the next access tries creation again.
				return GetItemAt( index, create );
			}
		}

		#endregion Public Properties

		#region Methods

		#region Contains

		/// <summary>
		/// Returns a value indicating whether the specified is in the collection
		/// </summary>
		/// <param name="item">The item to find</param>
		/// <returns>True if the item is in the collection; otherwise returns false</returns>
		public bool Contains( T item )
		{
			int index = this.IndexOf( item );
			return index >= 0;
		}

		#endregion Contains

		#region IndexOf

		/// <summary>
		/// Returns the index of the specified item.
		/// </summary>
		/// <param name="item">The item in the collection to get the index of.</param>
		/// <returns></returns>
		public int IndexOf( T item )
		{
			// Items that carry their own index are answered without a scan, so an IIndex item
			// reports its index even if it belongs to another collection or was never stored here.
			if (item is IIndex)
				return ((IIndex)item).Index;

			int count = this.Count;

			// The scan compares references only and looks at stored slots, so an item that has not
			// been created yet is never found and the result is -1.
			for( int i = 0; i < count; i++ )
			{
				T checkItem = this.list[i];

				if ( checkItem == item )
					return i;
			}

			return -1;
		}

		#endregion IndexOf

		#region GetItemAt

		/// <summary>
		/// Creation happens at most once per slot while the result is non-null; a later call with
		/// create true still runs CreateItem if an earlier call with create false left the slot
		/// null.
		/// </summary>
		private T GetItemAt( int index, bool create = true )
		{
			// Ensure that we have access to an item at the specified index. 
			// This can be used to trigger creation of an item in the collection.
			//
			if (null == this.list[index])
				this.list[index] = this.CreateItem(index, create);

			return this.list[index];
		}

		#endregion GetItemAt

		#region ToString

		/// <summary>
		/// Returns a String that represents the current Object.
		/// </summary>
		public override string ToString()
		{
			return SR.GetString("CountEquals", this.Count);
		}

		#endregion ToString

		#endregion Methods

		#region IEnumerable<T> Members

		IEnumerator<T> IEnumerable<T>.GetEnumerator()
		{
			if (0 == this.Count)
				yield break;

			// Enumeration always asks for creation, so walking the collection materialises every
			// item.
			for (int i = 0, count = this.Count; i < count; ++i)
				yield return this.GetItemAt(i);
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			IEnumerable<T> enumerable = this;
			return enumerable.GetEnumerator();
		}

		#endregion //IEnumerable<T> Members

		#region Disposal

		/// <summary>
		/// Disposes of the object.
		/// </summary>
		public override void Dispose()
		{
			// Only the slot references are dropped; the items themselves are not disposed, and the
			// next access re-creates them through CreateItem.
			int count = this.Count;

			for (int i = 0; i < count; i++)
				this.list[i] = null;
		}

		/// <summary>
		/// The explicit interface routes through the DisposableObject cast so callers of
		/// IDisposable reach the same Dispose logic as the public override.
		/// </summary>
		void IDisposable.Dispose()
		{
			((DisposableObject)this).Dispose();
		}
		#endregion //Disposal
	}
}
