/*
 * Exposes an SQL connector and data store as a data provider by plugging dialect-aware parts into
 * SqlBaseProvider. The connector supplies the dialect and the query loader, the data store
 * supplies schema and table metadata, and the connector id becomes the provider key. Query
 * builders, query generators and dataset visitors all receive the connector's dialect. Schema
 * requests go to SqlSchemaAdapter, and data-spec defaults go to SqlDataSpecBlendingBuilder.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Providers;
using Infragistics.ReportPlus.DataLayer.Providers.Sql;
using Infragistics.Reveal.Core.Sql;
using System.Collections.Generic;

namespace Infragistics.Reveal.E2Adapter.Sql
{
    public class SqlDataProviderAdapter : SqlBaseProvider, ITableAggregationDataProvider, ITableDataProvider, IDataProvider, IProviderBase, IServerSideProcessingTransformer, IQueryBuilderFactory, IQueryVisitorFactory
    {
        private readonly ISqlQueryConnector sqlQueryConnector;
        private readonly ISqlDataStore sqlDataStore;
        private readonly SqlMetadataProviderAdapter metadataProvider;
        private readonly SqlClientAdapter sqlClientAdapter;
        private readonly SqlSchemaAdapter sqlSchemaAdapter;
        private readonly string connectorId;

        /// <summary>
        /// The base class receives the dialect's identifier delimiter, so the connector and its
        /// dialect are read before any field is assigned.
        /// </summary>
        public SqlDataProviderAdapter(ISqlQueryConnector sqlQueryConnector, ISqlDataStore sqlDataStore, string connectorId, SqlMetadataProviderAdapter metadataProvider)
        :base(sqlQueryConnector.SqlDialect.IdentifierDelimiter)
        {
            this.sqlQueryConnector = sqlQueryConnector;
            this.sqlDataStore = sqlDataStore;
            this.metadataProvider = metadataProvider;
            // A single client adapter is created here and shared, because CreateClient returns it
            // whatever data source or item it is given.
            this.sqlClientAdapter = new SqlClientAdapter(sqlQueryConnector.SqlQueryLoader);
            this.sqlSchemaAdapter = new SqlSchemaAdapter(sqlDataStore);
            this.connectorId = connectorId;
        }

        /// <summary>
        /// Builds the metadata adapter from the same connector, store and id, then chains to the
        /// main constructor.
        /// </summary>
        public SqlDataProviderAdapter(ISqlQueryConnector sqlQueryConnector, ISqlDataStore sqlDataStore, string connectorId, ISqlDataSourceDatabaseChecker sqlDataSourceDatabaseChecker) : this(sqlQueryConnector, sqlDataStore, connectorId, new SqlMetadataProviderAdapter(sqlQueryConnector, sqlDataStore, connectorId, sqlDataSourceDatabaseChecker))
        {
        }

        public override string ProviderKey => this.connectorId;

        public override IMetadataProvider GetMetadataProvider()
        {
            return this.metadataProvider;
        }

        /// <summary>
        /// Aggregation is reported as supported for every data source, item and summarization.
        /// </summary>
        public override bool IsAggregationSupported(BaseDataSource ds, BaseDataSourceItem dsItem, SummarizationSpec summarization)
        {
            return true;
        }

        protected override IDbDatasetStorage CreateAggregationDatasetStorage(IDataLayerContext context, IDataLayerUserContext userContext, string tableName, ISqlClient client, DatasetMetadata metadata, BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            // This instance is passed twice because it implements both IQueryBuilderFactory and
            // IQueryVisitorFactory.
            return new BaseAggregationDbDatasetStorage(context, ds, dsItem, metadata, client, this, this);
        }

        protected override SqlBaseQueryBuilder GetQueryBuilder(string tableName, List<Field> selectedFields, List<Field> filters, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
        {
            // Plain, non-aggregated queries get no summarization or metadata, and the selected
            // fields are set after construction.
            SqlBaseQueryBuilder result = GetNewQueryBuilder(tableName, filters, dataLayerContext, requestContext, null, null);
            result.SelectedFields = selectedFields;
            return result;
        }

        protected override ISqlClient CreateClient(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            return sqlClientAdapter;
        }

        /// <summary>
        /// Public factory method; every builder it returns uses the connector's current dialect.
        /// </summary>
        public SqlBaseQueryBuilder GetNewQueryBuilder(string tableName, List<Field> filters, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext, SummarizationSpec summarizationSpec, DatasetMetadata metadata)
        {
            return new DefaultSqlQueryBuilder(tableName, filters, sqlQueryConnector.SqlDialect, dataLayerContext, requestContext, summarizationSpec, metadata);
        }

        protected override BaseSqlQueryGenerator CreateQueryGenerator(string tableName, DatasetMetadata metadata)
        {
            return new DefaultSqlQueryGenerator(tableName, metadata, this, this);
        }

        public BaseSqlDatasetQueryVisitor CreateDatasetQueryVisitor(IDataLayerContext context)
        {
            return new DefaultSqlDatasetQueryVisitor(context, sqlQueryConnector.SqlDialect);
        }

        public override TaskHandle GetSchema(IDataLayerContext context, ProviderSchemaRequest request, DataLayerSchemaSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return sqlSchemaAdapter.GetSchema(context, request, handler, errorHandler);
        }

        /// <summary>
        /// A new blending builder is created for each call, so its alias generator starts fresh for
        /// each data spec.
        /// </summary>
        public override TaskHandle LoadDefaultsInDataSpec(IDataLayerContext context, RequestContext requestContext, TabularDataSpec spec, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            var sqlDataSpecBlendingBuilder = new SqlDataSpecBlendingBuilder(sqlDataStore);
            return sqlDataSpecBlendingBuilder.ExtendDataSpecWithAdditionalTables(context, requestContext, spec, handler, errorHandler);
        }
    }
}
