/*
 * Exposes a SQL data store to the data layer's metadata browsing: a root item for each data
 * source, the tables of a database as that root's children, and provider-wide capability flags.
 * One constructor takes a SQL query connector and builds the supported function list from its
 * dialect; the other takes a query interpreter connector and instead sets interpreter flags,
 * deriving aggregation support from the connector's disabilities. GetRoot and GetChildren both ask
 * the database checker whether the data source is a database, and only then are tables fetched
 * asynchronously from the store. Each table becomes a leaf metadata item carrying a DataSourceItem
 * that records the table's name.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Core.Sql;
using Infragistics.Reveal.Core.Sql.Base;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Blending;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Providers.Sql;

namespace Infragistics.Reveal.E2Adapter.Sql
{
    public class SqlMetadataProviderAdapter : IMetadataProvider, ISdkModelAware
    {
        private readonly string connectorId;
        private readonly ISqlDataStore sqlDataStore;
        /// <summary>
        /// Stays null when the interpreter constructor is used, so SupportedPreCalculatedFunctions
        /// is then null too.
        /// </summary>
        private List<string> _supportedFunctions;
        /// <summary>
        /// These three defaults describe a SQL query connector; only the interpreter constructor
        /// overrides them.
        /// </summary>
        private readonly bool isQueryInterpreter = false;
        private readonly bool supportsAggregations = true;
        private readonly bool isServerSideProcessingDelegateProvider = false;
        private readonly ISqlDataSourceDatabaseChecker sqlDataSourceDatabaseChecker;

        public SqlMetadataProviderAdapter(ISqlQueryConnector connector, ISqlDataStore sqlDataStore, string connectorId, ISqlDataSourceDatabaseChecker sqlDataSourceRootChecker)
        {
            this.connectorId = connectorId;
            this.sqlDataStore = sqlDataStore;
            // The supported function list is built once here, from the connector's dialect at
            // construction time.
            this._supportedFunctions = GetSupportedFunctions(connector);
            sqlDataSourceDatabaseChecker = sqlDataSourceRootChecker;
        }

        /// <summary>
        /// Builds no function list, so _supportedFunctions keeps its null default.
        /// </summary>
        public SqlMetadataProviderAdapter(IQueryInterpreterConnector connector, ISqlDataStore sqlDataStore, string connectorId, ISqlDataSourceDatabaseChecker sqlDataSourceRootChecker)
        {
            isQueryInterpreter = true;
            isServerSideProcessingDelegateProvider = (connector is IProvideServerSideProcessingDelegate);
            this.connectorId = connectorId;
            // Aggregation is pushed to the server unless the connector lists Disabilities.Queries
            // among its disabilities.
            supportsAggregations = !connector.Disabilities.ContainsKey(Disabilities.Queries);
            this.sqlDataStore = sqlDataStore;
            sqlDataSourceDatabaseChecker = sqlDataSourceRootChecker;
        }

        public List<string> SupportedFunctions
        {
            get { return _supportedFunctions; }
            set { _supportedFunctions = value; }
        }

        private List<string> GetSupportedFunctions(ISqlQueryConnector connector)
        {
            // The dialect's function names, plus AND and OR appended after them.
            List<string> funcs = NativeDataLayerUtility.GetCPDictionaryKeys(connector.SqlDialect.Functions);
            funcs.Add(Functions.AND);
            funcs.Add(Functions.OR);
            return funcs;
        }

        public TaskHandle GetAdditionalMetadataItems(IDataLayerContext context, MetadataProviderAdditionalMetadataRequest request, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler.Invoke(new ReportPlusError("not implemented"));
            return new TaskHandle();
        }

        public virtual TaskHandle GetChildren(IDataLayerContext context, MetadataProviderChildrenRequest request, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Only database data sources have children; any other source gets an error naming the
            // parent item's type and an empty handle.
            if (sqlDataSourceDatabaseChecker.isDatabase(request.DataSource))
                return GetTablesAndViews(context, request, handler, errorHandler);

            errorHandler.Invoke(new ReportPlusError("Invalid item type: " + request.ParentItem.ItemType));
            return new TaskHandle();
        }

        protected TaskHandle GetTablesAndViews(IDataLayerContext context, MetadataProviderChildrenRequest request, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // A service locator is built for each request from the request's own context and
            // passed to the data store.
            IServiceLocator serviceLocator = context.ServiceLocatorFactory.Create(context, request.Context);
            // The store's callback receives every available object at once, and the handler is
            // called a single time with the whole converted list; failures go straight to
            // errorHandler.
            return sqlDataStore.GetDatabaseObjects(serviceLocator, request.DataSource, availableTables =>
            {
                List<MetadataItem> children = new List<MetadataItem>();

                for (int i = 0 ; i < availableTables.Count; i++)
                {
                    // The cast throws if the store returns anything other than a Table.
                    MetadataItem mi = CreateTableMetadataItem((Table)availableTables[i], request.DataSource);
                    children.Add(mi);
                }

                handler.Invoke(children);
            }, errorHandler);
        }

        /// <summary>
        /// Builds a leaf item: HasData true and IsContainer false, with DisplayName taken from the
        /// data source item's Title, which is the table's DisplayName.
        /// </summary>
        private static MetadataItem CreateTableMetadataItem(Table table, BaseDataSource dataSource)
        {
            DataSourceItem dataSourceItem = CreateDataSourceItem(dataSource.Id, table);

            return new MetadataItem
            {
                DataSource = dataSource,
                DataSourceItem = dataSourceItem,
                DisplayName = dataSourceItem.Title,
                HasData = true,
                HasResource = false,
                Id = table.Id,
                IsContainer = false,
                GroupId = SqlBaseMetadataModel.TablesGroupId,
                IconId = SqlBaseMetadataModel.TableItemType,
                ItemType = SqlBaseMetadataModel.TableItemType
            };
        }

        /// <summary>
        /// Public and static, so other code can build the same item for a table: its Id is the
        /// table Id and its Title the table DisplayName.
        /// </summary>
        public static DataSourceItem CreateDataSourceItem(string dataSourceId, Table table)
        {
            DataSourceItem dataSourceItem = new DataSourceItem
            {
                Id = table.Id,
                HasAsset = false,
                HasTabularData = true,
                Title = table.DisplayName,
                DataSourceId = dataSourceId
            };


            // The table's Name, not its DisplayName, is stored under the table property, so the
            // two may differ.
            dataSourceItem.Properties.SetObjectValue(EngineConstants.TablePropertyName, table.Name);

            return dataSourceItem;
        }

        public MetadataItem GetFromResource(IDataLayerContext context, MetadataProviderResourceRequest request, DataLayerErrorBlock errorHandler)
        {
            errorHandler.Invoke(new ReportPlusError("not implemented"));
            return null;
        }

        public GroupMetadata GetGroupInfo(IDataLayerContext context, string groupId)
        {
            return null;
        }

        public MetadataIcon GetIcon(IDataLayerContext context, string iconId)
        {
            return null;
        }

        public TaskHandle GetParameters(IDataLayerContext context, MetadataProviderParametersRequest request, DataLayerPropertyDescriptorListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            handler.Invoke(new List<PropertyDescriptor>());
            return new TaskHandle();
        }

        public TaskHandle GetParameterValues(IDataLayerContext context, MetadataProviderParameterValuesRequest request, DataLayerValueDescriptorListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler.Invoke(new ReportPlusError("not implemented"));
            return new TaskHandle();
        }

        public ProviderMetadata GetProviderMetadata(IDataLayerContext context)
        {
            ProviderMetadata providerMetadata = new ProviderMetadata
            {
                DisplayName = "Connector Display Name",
                GroupId = "GROUP-DATASTORES",
                Id = connectorId,
                IsContainer = true,
                IsResourceBased = false,
                ItemType = "METADATA-ITEM-TYPE-PROVIDER",
                IconId = "METADATA-ITEM-TYPE-PROVIDER"
            };

            List<PropertyDescriptor> dataSourceProperties = new List<PropertyDescriptor>();

            providerMetadata.DataSourceProperties = dataSourceProperties;
            providerMetadata.IsOAuthBased = true;
            providerMetadata.IsBlendingSupported = true;
            providerMetadata.PostCalculatedFieldsSupported = true;
            providerMetadata.PreCalculatedFieldsSupported = true;
            // Null when the interpreter constructor was used, because that constructor builds no
            // function list.
            providerMetadata.SupportedPreCalculatedFunctions = this._supportedFunctions;
            providerMetadata.SupportedPostCalculatedFunctions = null;
            providerMetadata.ServerSideAggregationSupported = supportsAggregations;
            // Traced through the constructors: a SQL connector gives supported true and optional
            // false; an interpreter without the Queries disability gives true and true; an
            // interpreter with it gives false and false.
            providerMetadata.ServerSideAggregationOptional = isQueryInterpreter && supportsAggregations;
            // Always true for a SQL connector; for an interpreter only when the connector
            // implements IProvideServerSideProcessingDelegate.
            providerMetadata.SameDatasourceServerSideCompositeSupported = !isQueryInterpreter || isServerSideProcessingDelegateProvider;
            providerMetadata.IsAnonymousAuthenticationSupported = true;
            return providerMetadata;
        }

        /// <summary>
        /// The root is always a container with no data, its Id and DisplayName taken from the data
        /// source's Id and Description.
        /// </summary>
        public virtual MetadataItem GetRoot(IDataLayerContext context, MetadataProviderRootRequest request)
        {
            BaseDataSource dataSource = request.DataSource;

            MetadataItem rootMetadataItem = new MetadataItem
            {
                DataSource = dataSource,
                DataSourceItem = null, // There is no root data source item for a database data source.
                HasData = false,
                HasResource = false,
                IsContainer = true,
                Id = dataSource.Id,
                DisplayName = dataSource.Description
            };

            // Database sources get the database group and item type, which GetChildren also
            // requires before it lists tables; all others get the generic data source type.
            if (sqlDataSourceDatabaseChecker.isDatabase(dataSource))
            {
                rootMetadataItem.GroupId = SqlBaseMetadataModel.DatabasesGroupId;
                rootMetadataItem.IconId = SqlBaseMetadataModel.DatabaseItemType;
                rootMetadataItem.ItemType = SqlBaseMetadataModel.DatabaseItemType;
            }
            else
            {
                rootMetadataItem.GroupId = "GROUP-DATASTORES";
                rootMetadataItem.IconId = "METADATA-ITEM-TYPE-DATASOURCE";
                rootMetadataItem.ItemType = "METADATA-ITEM-TYPE-DATASOURCE";
            }
            return rootMetadataItem;
        }

        public void PrepareForSdkModel(MetadataItem mi)
        {
        }

        public void UnprepareForSdkModel(MetadataItem mi)
        {
        }
    }
}
