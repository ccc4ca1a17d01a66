/*
 * Exposes a SQL Server table as a queryable dataset storage that can only be read through SQL, not
 * loaded or filled with rows. RunColumnsQuery and RunLoaderQuery each get a connection from the
 * MsSqlClient through RunWithConnection, cast it to SqlConnection and pass the SQL to the
 * base-class readers. Each returns an ExecutionBlock wrapping the caller's success handler, or
 * null once an error has gone to errorHandler. The table name and metadata given at construction
 * back Path, GetMetadata and every query generator.
 */
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers.MsSql;
using Microsoft.Data.SqlClient;
using System;
using System.Collections.Generic;
using System.Data.Common;

namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql {
    class MsSqlAggregationDatasetStorage : BaseQueryableStorage, IDbDatasetStorage
    {
        private string _tableName;
        private DatasetMetadata _metadata;
        private MsSqlClient _client;
        private BaseDataSource _ds;
        private BaseDataSourceItem _dsItem;
        private IDataLayerContext _context;
        private IDataLayerUserContext _userContext;
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger(nameof(MsSqlAggregationDatasetStorage));

        public MsSqlAggregationDatasetStorage(IDataLayerContext context, IDataLayerUserContext userContext, string tableName, MsSqlClient client, 
            DatasetMetadata metadata, BaseDataSource ds, BaseDataSourceItem dsItem) : base(context, userContext)
        {
            _context = context;
            _userContext = userContext;
            _tableName = tableName;
            _client = client;
            _metadata = metadata;
            _ds = ds;
            _dsItem = dsItem;
        }

        /// <summary>
        /// Date columns are read through the reader's typed DateTime accessor, with no conversion
        /// from other column types.
        /// </summary>
        protected override DateTime ReadDateValue(DbDataReader reader, int column)
        {
            return reader.GetDateTime(column);
        }
        public string Path => _tableName;
        public void AttachDataset(IDbDataset dataset, string alias)
        {
        }

        /// <summary>
        /// Loading rows into this storage is unsupported, so the error is reported at once through
        /// the callback.
        /// </summary>
        public void BeginLoading(DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Data loading not supported"));
        }

        public void CloseConnection()
        {
        }

        /// <summary>
        /// No row object exists for this storage; callers get null.
        /// </summary>
        public IDataRow CreateRow()
        {
            return null;
        }

        /// <summary>
        /// The error is reported and false returned, so the caller sees the load as failed.
        /// </summary>
        public bool EndLoading(DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Data loading not supported"));
            return false;
        }

        public DatasetMetadata GetMetadata()
        {
            return _metadata;
        }

        public IQueryGenerator GetQueryGenerator()
        {
            // A new generator is built on each call from the table name and metadata fixed at
            // construction.
            return new MsSqlQueryGenerator(_tableName, _metadata);
        }

        public DatasetStats GetStats(List<TableSchemaColumn> schema)
        {
            return null;
        }

        public void Merge(IDbDatasetStorage storage)
        {
        }

        /// <summary>
        /// No per-row work is done, so each row is accepted.
        /// </summary>
        public bool RowFinished(IDataRow row, DataLayerErrorBlock errorHandler)
        {
            return true;
        }

        public void RunColumnsQuery(IDataLayerRequestContext requestContext, string sql, List<DatasetField> fields, int maxRowsToRead, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            _client.RunWithConnection(_context, requestContext, _ds, _dsItem, connectionObject => {
                logger.Debug("[SQLServer] running query: {}", sql);
                // The cast sits outside the try block, so a connection object of another type
                // throws past the catch below.
                var thisSqlClient = (SqlConnection)connectionObject;
                try
                {
                    QueryResult result = base.RunColumnsQuery(thisSqlClient, sql, fields, maxRowsToRead, errorHandler);
                    // A null result produces no execution block, so handler is not called.
                    if (result != null)
                    {
                        return new ExecutionBlock(() => handler(result));
                    }
                }
                catch (Exception e)
                {
                    // The message falls back to the exception's ToString when Message is null.
                    errorHandler(ReportPlusError.CreateError(e, e.Message ?? e.ToString()));
                }
                return null;
            }, errorHandler);
        }

        public void RunCqlLoaderQuery(IDataLayerRequestContext requestContext, string query, List<DatasetField> fields, IDataLoader loader, IDataRow row, CPList datasetsAlias, Dictionary<string, object> datasetsByAlias, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // CQL loader queries are rejected through errorHandler; nothing is run.
            errorHandler(new ReportPlusError("Not implemented"));
        }

        public void RunLoaderQuery(IDataLayerRequestContext requestContext, string sql, List<DatasetField> fields, IDataLoader loader, IDataRow row, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Unlike RunColumnsQuery, failures here are not caught locally; the success handler
            // is scheduled only when errorHandler has not been called.
            _client.RunWithConnection(_context, requestContext, _ds, _dsItem, connectionObject => {
                logger.Debug("[SQLServer] running query: {}", sql);
                var thisSqlClient = (SqlConnection)connectionObject;
                bool failed = false;
                // The base success callback is empty because the real handler runs later through
                // the returned ExecutionBlock.
                base.RunLoaderQuery(thisSqlClient, sql, fields, loader, row, () => { }, e => { failed = true; errorHandler(e); });

				return failed ? null : new ExecutionBlock(() => handler());
            }, errorHandler);
        }

        public bool SupportsSecondaryLoaders()
        {
            // Reports that this storage takes no secondary loaders.
            return false;
        }

        public void KeepData()
        {
        }
    }
}
