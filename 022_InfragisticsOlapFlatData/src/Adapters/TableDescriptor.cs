using System;
using System.Collections.Generic;

namespace Infragistics.Olap.FlatData.Adapters
{
    /// <summary>
    /// Represents a database table.
    /// </summary>
    public class TableDescriptor : DatabaseItemDescriptorBase
    {
        internal TableDescriptor(string name, string schema)
            : base(name)
        {
            // A null schema becomes empty so that Schema.Length and QualifiedName never meet null.
            this.Schema = schema == null ? string.Empty : schema;
        }

        /// <summary>
        /// Gets the schema for this table.
        /// </summary>
        public string Schema
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the schema-qualified name for this table.
        /// </summary>
        public string QualifiedName
        {
            get
            {
                // With no schema the bare name is used, so "Sales" in schema "dbo" gives
                // "dbo.Sales" but an unscoped "Sales" stays "Sales".
                if (!string.IsNullOrEmpty(this.Schema))
                {
                    return string.Format("{0}.{1}", this.Schema, this.Name);
                }

                return this.Name;
            }
        }

        /// <summary>
        /// Gets the columns for this table.
        /// </summary>
        public IEnumerable<ColumnDescriptor> Columns
        {
            get;
            internal set;
        }

        #region Overrides

        /// <summary>
        /// Gets a string representation of this instance.
        /// </summary>
        /// <returns>The schema-qualified table name.</returns>
        public override string ToString()
        {
            return this.QualifiedName;
        }
        #endregion //Overrides

        #region Sorter

        /// <summary>
        /// Orders tables with a schema before those without, then by qualified name within each
        /// group.
        /// </summary>
        internal class Sorter : IComparer<TableDescriptor>
        {
            #region IComparer<TableDescriptor> Members

            int IComparer<TableDescriptor>.Compare(TableDescriptor x, TableDescriptor y)
            {
                // A null on either side compares as equal, so nulls keep no defined position in a
                // sort.
                if (x == null || y == null)
                    return 0;

                // Sort any tables with no schema to the bottom.
                if (x.Schema.Length > 0 && y.Schema.Length == 0)
                    return -1;
                if (x.Schema.Length == 0 && y.Schema.Length > 0)
                    return 1;

                // String.CompareTo uses the current culture, so the order can differ between
                // machines.
                return x.QualifiedName.CompareTo(y.QualifiedName);
            }

            #endregion IComparer<TableDescriptor> Members
        }
        #endregion Sorter
    }
}
