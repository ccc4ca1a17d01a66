/*
 * Gives a do-nothing implementation of the data loader interface: every member returns null, false
 * or -1, or does nothing. A subclass overrides only the loading steps it actually supports and
 * inherits these defaults for the rest.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer
{
    public class DataLoaderAdapterBase : IDataLoader
    {
        public virtual IDataRow PreparedRow
        {
            get { return null; }
        }

        public virtual IDataRow Prepare(List<TableSchemaColumn> schema, IDataLayerContext context, DataLayerErrorBlock errorHandler)
        {
            return null;
        }

        public virtual bool AppendRow(DataLayerErrorBlock errorHandler)
        {
            return false;
        }

        public virtual bool Finished(bool moreRows, DataLayerErrorBlock errorHandler)
        {
            return false;
        }

        public virtual void Flush()
        {
        }

        /// <summary>
        /// -1 cannot be a real row count, so a caller can tell this default apart from a load that
        /// produced zero rows.
        /// </summary>
        public virtual int GetRowCount()
        {
            return -1;
        }

        public virtual IDataset GetDataset()
        {
            return null;
        }

        public virtual DatasetStats GetDatasetStats()
        {
            return null;
        }

        /// <summary>
        /// The false here matches CreateSecondaryLoader returning null, so a subclass that
        /// overrides one of the two should override both.
        /// </summary>
        public virtual bool SupportsSecondaryLoaders()
        {
            return false;
        }

        public virtual IDataLoader CreateSecondaryLoader()
        {
            return null;
        }

        public virtual void MergeSecondaryLoaders(List<object> secondaryLoaders)
        {
        }
    }
}
