/*
 * Lets a data loader be fed rows whose columns carry other names than the ones it was built for.
 * Prepare gives the wrapped loader the schema fixed at construction and hands the caller a row
 * adapter that reports the caller's schema, while values written through it reach the wrapped row
 * by index. Row appending, finishing, flushing and counting pass straight through. Secondary
 * loaders are reported as not supported, and the dataset and stats calls throw.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.Reveal.E2Adapter.XmlaPretender
{
    class ColumnRenamingDataLoaderAdapter : IDataLoader
    {
        private readonly IDataLoader wrapped;
        private readonly List<TableSchemaColumn> schemaForWrapped;
        private ColumnRenamingDataRowAdapter rowAdapter;

        public ColumnRenamingDataLoaderAdapter(IDataLoader wrapped, List<TableSchemaColumn> schemaForWrapped)
        {
            this.wrapped = wrapped;
            this.schemaForWrapped = schemaForWrapped;
        }

        public IDataRow PreparedRow
        {
            get
            {
                // Stays null until Prepare has run.
                return rowAdapter;
            }
        }
        public bool AppendRow(DataLayerErrorBlock errorHandler)
        {
            return wrapped.AppendRow(errorHandler);
        }

        public IDataLoader CreateSecondaryLoader()
        {
            throw new Exception("Unsupported");
        }

        public bool Finished(bool moreRows, DataLayerErrorBlock errorHandler)
        {
            return wrapped.Finished(moreRows, errorHandler);
        }

        public void Flush()
        {
            wrapped.Flush();
        }

        public IDataset GetDataset()
        {
            throw new Exception("Unsupported");
        }

        public DatasetStats GetDatasetStats()
        {
            throw new Exception("Unsupported");
        }

        public int GetRowCount()
        {
            return wrapped.GetRowCount();
        }

        public void MergeSecondaryLoaders(List<object> secondaryLoaders)
        {
            throw new Exception("Unsupported");
        }

        public IDataRow Prepare(List<TableSchemaColumn> schema, IDataLayerContext context, DataLayerErrorBlock errorHandler)
        {
            // The schema argument is not given to the wrapped loader; both schemas have to list
            // columns in the same order, since values are matched by position.
            IDataRow prepared = wrapped.Prepare(schemaForWrapped, context, errorHandler);
            rowAdapter = new ColumnRenamingDataRowAdapter(prepared, schema);
            return rowAdapter;
        }

        public bool SupportsSecondaryLoaders()
        {
            return false;
        }
    }
}
