using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Engine.Db
{
    /**
     * A dataset obtained from a database query, query file or raw data file
     */
    public class DbDataset : IDbDataset
    {
        /**
         * The underlying dataset storage, which is a wrapper of connections or data sources 
         * for ODBC, raw data, IQy, ODC and RQY connection 
         */
        IDbDatasetStorage storage;

        /// <summary>
        /// Used to report columns whose runtime type does not match their schema type.
        /// </summary>
        static readonly ILogger logger = LoggerFactory.Instance.GetLogger("DbDataset");

        public DbDataset(IDbDatasetStorage ds)
        {
            this.storage = ds;
        }

        public string CacheKey { get; set; }

        public bool IsMemoryDataset()
        {
            // The data always stays in the storage and is fetched through queries, never held
            // here.
            return false;
        }

        /**
         * The schema of the dataset
         */
        public DatasetMetadata GetMetadata()
        {
            return storage.GetMetadata();
        }

        public IQueryGenerator GetQueryGenerator()
        {
            return storage.GetQueryGenerator();
        }

        // The file path attribute is only relevant for query- or raw-file-based datasets, to be used
        // for "refresh on open" functionality in Excel at the moment. Note that if a query-file follows
        // Excel Web Query semantics, then the underlying query might not be SQL but we would still like
        // to refresh the file path if applicable.
        public string GetFilePath()
        {
            return storage.Path;
        }
        
        /**
         * Gets the data as an InMemoryDataTable, pulling all data to memory, use only for small datasets.
         * maxRows is specified to limit the query size further, if needed.
         */
        public void GetTabularData(IDataLayerContext context, IDataLayerRequestContext requestContext, int maxRows, DataLayerInMemoryTableSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // A positive maxRows asks the query for one extra row, while the run below gets
            // maxRows itself. For example, maxRows 100 makes the query limit 101 and the run limit
            // 100. A non-positive maxRows becomes 0 for the query.
            IQuery query = GetQueryGenerator().GenerateRawDataQuery(maxRows > 0 ? maxRows + 1 : 0, false, context, requestContext);
            RunTabularDataQuery(context, requestContext, query, maxRows, handler, errorHandler);
        }

        /**
         * Gets all the distinct values of the given field by details on the given table constraint.
         */
        public void GetFieldDistinctValues(IDataLayerContext context, IDataLayerRequestContext requestContext, string fieldName, DashboardDataType fieldType, List<string> additionalSelectedFields, bool keepOriginalOrdering, int? maxRows, DataLayerInMemoryTableSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            IQuery query = GetQueryGenerator().GenerateDistinctValuesQuery(fieldName, fieldType, additionalSelectedFields, keepOriginalOrdering, maxRows, null, context, requestContext, errorHandler);
			// A null query stops here with no handler called. The generator already received
			// errorHandler.
			if (query != null)
            {
                // The row limit is passed to the query generator, so the run itself gets 0.
                RunTabularDataQuery(context, requestContext, query, 0, handler, errorHandler);
            }
        }

        /**
         *  query is a generic IQuery object of instance SqlQuery. Resulting table after execution is returned 
         *  to the provided closure, as well as closure for error handling when needed.
         */
        public void RunQuery(IDataLayerContext context, IDataLayerRequestContext requestContext, IQuery query, DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // We assume that the result is small enough to be pulled into memory, so we don't need to stream here.
            InternalRunColumnsQuery(requestContext, query, 0,
                delegate(object queryResultObject)
                {
                    // Only this path forwards totals. The column-by-column path below builds a
                    // TransformDataset without them.
                    if (queryResultObject is InMemoryQueryResult)
                    {
                        InMemoryQueryResult result = (InMemoryQueryResult)queryResultObject;
                        InMemoryDataTable tableResult = result.Table;
                        InMemoryDataset newDataset = new InMemoryDataset(tableResult.DataColumns, tableResult.RowCount, context);
                        handler(new TransformDataset(newDataset, null, result.Totals));
                        return;
                    }

                    // We expect this to get result where query.ResultFields was honored, so we can build the schema of what we got as well as the
                    // table itself:
                    List<object> raw = ((QueryResult)queryResultObject).Result;

                    // The column count comes from the raw result, not the schema. Each raw column
                    // must line up by position with query.ResultFields, and raw must not hold more
                    // entries than the schema or schema[i] throws.
                    int cols = raw.Count;

                    List<TableSchemaColumn> schema = DatasetMetadata.GetSchemaFromDatasetFields(query.ResultFields);
                    List<object> data = new List<object>();
            
                    int rowCount = 0;

                    for (int i = 0; i < cols; i++)
                    {
                        TableSchemaColumn col = schema[i];
                        object dataColObj = raw[i];
                        if (col.Type == DashboardDataType.Number)
                        {
                            double[] dataCol;
                            if (dataColObj is DoubleArrayBackedList)
                            {
                                dataCol = ((DoubleArrayBackedList)dataColObj).GetBackingArray();
                            }
                            else
                            {
                                // On a type mismatch the data is dropped and replaced by a
                                // zero-filled array of the same length, so the row count stays
                                // consistent. The error is logged only when the column has rows.
                                ObjectArrayBackedList other = (ObjectArrayBackedList)dataColObj;
                                if (other.GetSize() > 0)
                                {
                                    logger.Error("Column was expected to be of type numeric but instead an object was found. {}", i);
                                }
                                dataCol = new double[other.GetSize()];
                            }
                            data.Add(new DataColumn(col, dataCol));
                            // The row count is taken from the first column with a non-zero length.
                            // RunTabularDataQuery uses column 0 only.
                            if (rowCount == 0)
                            {
                                rowCount = dataColObj is DoubleArrayBackedList ? ((DoubleArrayBackedList)dataColObj).GetSize() : dataCol.Length;
                            }
                        } 
                        else 
                        {
                            object[] dataCol;
                            if (dataColObj is ObjectArrayBackedList)
                            {
                                dataCol = ((ObjectArrayBackedList)dataColObj).GetBackingArray();
                            }
                            else
                            {
                                // Same fallback for non-number columns: an array of nulls with the
                                // same length, logged only when non-empty.
                                int size = ((DoubleArrayBackedList)dataColObj).GetSize();
                                if (size > 0)
                                {
                                    logger.Error("Column was expected to be of type date(time)/string but instead a number was found. {}", i);
                                }
                                dataCol = new object[size];
                            }
                            data.Add(new DataColumn(col, dataCol));
                            if (rowCount == 0)
                            {
                                rowCount = dataColObj is ObjectArrayBackedList ? ((ObjectArrayBackedList)dataColObj).GetSize() : dataCol.Length;
                            }
                        }
                    }

                    InMemoryDataset dataset = new InMemoryDataset(data, rowCount, context);

                    handler(new TransformDataset(dataset, null));
                },
                errorHandler);
                // errorHandler is supposed to be called by the callee; we will not do so here.
        }

        /**
         *  same as runQuery but instead of IQuery parameter uses a SqlQuery as parameter for query.
         *  Closure handler has a parameter which is a InMemoryTable object, since it is intended for 
         *  small datasets.  Also, maxRows can be specified to limit the query size further.
         *  
         */
        public void RunTabularDataQuery(IDataLayerContext context, IDataLayerRequestContext requestContext, IQuery query, int maxRows, DataLayerInMemoryTableSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            InternalRunColumnsQuery(requestContext, query, maxRows,
                delegate(object queryResultObject)
                {
                    if (queryResultObject is InMemoryQueryResult)
                    {
                        handler(((InMemoryQueryResult)queryResultObject).Table);
                        return;
                    }

                    QueryResult queryResult = (QueryResult)queryResultObject;
                    // A null result, or a result without columns, returns without calling either
                    // handler.
                    List<object> raw = queryResult == null ? null : queryResult.Result;
                    if (raw == null)
                    {
                        return;
                    }

                    List<TableSchemaColumn> schema = DatasetMetadata.GetSchemaFromDatasetFields(query.ResultFields);

                    // Here the count comes from the schema, so raw needs at least schema.Count
                    // entries. The casts below throw on a type mismatch, with no zero-fill
                    // fallback as in RunQuery.
                    int cols = schema.Count;
                    List<object> data = new List<object>();
                    
                    int rowCount = 0;

                    for (int i = 0; i < cols; i++)
                    {
                        TableSchemaColumn col = schema[i];
                        if (col.Type == DashboardDataType.Number)
                        {
                            DoubleArrayBackedList dataCol = (DoubleArrayBackedList)raw[i];
                            // The row count is taken from column 0. With no columns it stays 0.
                            if (i == 0)
                            {
                                rowCount = dataCol.GetSize();
                            }
                            data.Add(new DataColumn(col, dataCol.GetBackingArray()));
                        }
                        else
                        {
                            ObjectArrayBackedList dataCol = (ObjectArrayBackedList)raw[i];
                            if (i == 0)
                            {
                                rowCount = dataCol.GetSize();
                            }
                            data.Add(new DataColumn(col, dataCol.GetBackingArray()));
                        }
                    }

                    handler(new InMemoryDataTable(data, rowCount, false, queryResult.Truncated));
                },
                errorHandler);
                // errorHandler is supposed to be called by the callee; we will not do so here.
        }

        void InternalRunColumnsQuery(IDataLayerRequestContext requestContext, IQuery query, int maxRows, DataLayerObjectSuccessBlock block, DataLayerErrorBlock errorHandler)
        {
            // Query storages receive the IQuery as is. All other storages need a SqlQuery, and the
            // cast below throws for any other IQuery type.
            if (storage is IDbDatasetQueryStorage)
            {
                ((IDbDatasetQueryStorage)storage).RunColumnsQuery(requestContext, query, maxRows, block, errorHandler);
                return;
            }
            SqlQuery sqlQuery = (SqlQuery)query;
            storage.RunColumnsQuery(requestContext, sqlQuery.Query, query.ResultFields, maxRows, block, errorHandler);
        }

        /**
         *  Copies dataset to given IDataLoader iff given handler is not in conflict with the datasource.
         *  Returns completedHandler if successful, errorHandler otherwise.
         */
        public void CopyToLoader(IDataLayerContext context, IDataLayerRequestContext requestContext, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // A limit of 0 requests every row of the dataset for the loader.
            IQuery query = GetQueryGenerator().GenerateRawDataQuery(0, false,  context, requestContext);
            RunLoaderQuery(context, requestContext, query, loader, handler, errorHandler);
        }

        /**
         * query is a generic IQuery object of instance SqlQuery. Resulting table after execution is loaded 
         * to the provided IDataLoader object.
         */
        public void RunLoaderQuery(IDataLayerContext context, IDataLayerRequestContext requestContext, IQuery query, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // There is no IDbDatasetQueryStorage route here, so the query must always be a
            // SqlQuery. The cast runs before the loader is touched.
            SqlQuery sqlQuery = (SqlQuery)query;

            // A row the loader has already prepared is reused. A new one is prepared from the
            // result schema only when there is none.
            IDataRow row = loader.PreparedRow;
            if (row == null )
            {
                List<TableSchemaColumn> schema = DatasetMetadata.GetSchemaFromDatasetFields(query.ResultFields);
                row = loader.Prepare(schema, context, errorHandler);
                // Prepare was given errorHandler. On a null row this method calls neither handler
                // and does not run the query.
                if (row == null)
                {
                    return;
                }
            }

            storage.RunLoaderQuery(requestContext, sqlQuery.Query, query.ResultFields, loader, row, handler, errorHandler);
        }

        public void KeepData()
        {
            storage.KeepData();
        }

        public IDatasetIterator Iterator(DataLayerErrorBlock errorHandler)
        {
            return storage.Iterator(errorHandler);
        }
    }
}
