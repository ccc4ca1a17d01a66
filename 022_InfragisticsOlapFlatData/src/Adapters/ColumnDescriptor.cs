using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Olap.FlatData.Adapters
{
    /// <summary>
    /// The ColumnDescriptor class represents the metadata of columns for an IDb source.
    /// </summary>
    public class ColumnDescriptor : DatabaseItemDescriptorBase
    {
        /// <summary>
        /// Orders columns by Name using the current culture. A null on either side compares as
        /// equal.
        /// </summary>
        internal class Sorter : IComparer<ColumnDescriptor>
        {
            #region IComparer<ColumnDescriptor> Members

            int IComparer<ColumnDescriptor>.Compare(ColumnDescriptor x, ColumnDescriptor y)
            {
                if (x == null || y == null)
                    return 0;
                return x.Name.CompareTo(y.Name);
            }

            #endregion
        }

        internal ColumnDescriptor(TableDescriptor table, string name, Type dataType)
            : base(name)
        {
            this.DataType = dataType;
            this.Table = table;
        }

        /// <summary>
        /// Gets the data type of the column
        /// </summary>
        public Type DataType { get; private set; }

        /// <summary>
        /// Gets the table that the Column belongs to.  Maybe null if unset.
        /// </summary>
        public TableDescriptor Table { get; private set; }
    }
}
