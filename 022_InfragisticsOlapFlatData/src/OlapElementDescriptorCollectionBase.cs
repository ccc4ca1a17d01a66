using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.Shared;

namespace Infragistics.Olap.FlatData
{
    /// <summary>
    /// Represents a collection of OlapElementDescriptorBase descriptors 
    /// </summary>
    public abstract class OlapElementDescriptorCollectionBase<T> : System.Collections.Generic.IEnumerable<T> where T : OlapElementDescriptorBase
    {
        /// <summary>
        /// Created lazily by Table, so a collection that was never written has a null table. Count,
        /// TryGetItem, Clear and enumeration all treat that as empty.
        /// </summary>
        Dictionary<string, T> table;

        internal OlapElementDescriptorCollectionBase()
        {
        }

        /// <summary>
        /// Returns a specific descriptor from the collection identified by a name.
        /// </summary>
        public T this[string name]
        {
            get
            {
                T item;
                item = default(T);
                if (!this.TryGetItem(name, out item))
                    throw new Exception(SR.GetString("OlapElementDescriptorCollectionBase_Exception_ItemDoesNotExist", name));
                return item;
            }
        }

        /// <summary>
        /// Returns the number of descriptors in the collection
        /// </summary>
        public int Count
        {
            get
            {
                if (this.table != null)
                    return this.table.Count;
                return 0;
            }
        }

        /// <summary>
        /// Returns a flag indicating the existence of a specific descriptor. If true outItem will contain the descriptor, however if false, outItem wil lbe null.
        /// </summary>
        public bool TryGetItem(string name, out T item)
        {
            item = default(T);
            // A null name throws from Dictionary.TryGetValue once the table exists.
            return this.table != null && this.table.TryGetValue(name, out item);
        }

        /// <summary>
        /// Returns a flag indicating whether the collectino contains a descriptor with a specific name 
        /// </summary>
        public bool Contains(string name)
        {
            T item;
            item = default(T);
            return this.TryGetItem(name, out item);
        }

        /// <summary>
        /// When implemented in a derived class, returns the data source that owns the collection
        /// </summary>
        protected internal abstract FlatDataSource DataSource { get; }

        /// <summary>
        /// Keys are case-insensitive through InvariantCultureIgnoreCase, so "Year" and "year" count
        /// as duplicates and the add throws.
        /// </summary>
        protected void AddItem(string name, T item)
        {
            this.VerifyCanModify();
            T existing;
            existing = default(T);
            if (this.TryGetItem(name, out existing))
                throw new Exception(SR.GetString("OlapElementDescriptorCollectionBase_Exception_Duplicate", name));
            this.Table.Add(name, item);
        }

        protected T RemoveItem(string name)
        {
            this.VerifyCanModify();
            T item;
            item = default(T);
            if (!this.TryGetItem(name, out item))
                throw new Exception(SR.GetString("OlapElementDescriptorCollectionBase_Exception_ItemDoesNotExist", name));
            this.Table.Remove(name);
            return item;
        }

        /// <summary>
        /// Removes all descriptors from the collection
        /// </summary>
        public void Clear()
        {
            this.VerifyCanModify();
            if (this.table == null)
                return;
            this.table.Clear();
        }

        private Dictionary<string, T> Table
        {
            get
            {
                if (this.table == null)
                    this.table = new Dictionary<string, T>(StringComparer.InvariantCultureIgnoreCase);
                return this.table;
            }
        }

        /// <summary>
        /// Changes are locked once the owning data source is initializing or initialized.
        /// Collections without a source are never locked.
        /// </summary>
        private void VerifyCanModify()
        {
            var source = this.DataSource;
            if (source == null)
                return;
            if (source.IsInitialized || source.IsInitializing)
                throw new Exception(SR.GetString("OlapElementDescriptorCollectionBase_CannotModify"));
        }

        public override string ToString()
        {
            return string.Format(SR.GetString("OlapElementDescriptorCollectionBase_Count"), this.Count);
        }

        /// <summary>
        /// Yields items in dictionary order, which is not guaranteed to be the order they were
        /// added.
        /// </summary>
        IEnumerator<T> IEnumerable<T>.GetEnumerator()
        {
            if (this.table == null)
                yield break;
            foreach (var item in this.table.Values)
            {
                yield return item;
            }
        }

        IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return ((IEnumerable<T>)this).GetEnumerator();
        }
    }
}
