/*
 * Loads the schema and rows of one OData entity or complex type named by a data source item.
 * GetSchema and LoadData first resolve authentication through ODataAuthenticationHandler.
 * EnsureMetadata then gets the service metadata from the shared static parser and looks up the
 * named type. If the type is open and its properties have not been inferred yet, EnsureMetadata
 * first reads up to 100 rows through a throwaway client so an analyzer can add those properties to
 * the type. GetJSONClient builds version-3 or version-4 helpers, turns selection, filters and
 * function imports into query options, and returns a configured ODataJSONClient, or null after
 * reporting an error.
 */
using System;
using System.Collections.Generic;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{    
    /*
     * The OData provider supports the Version 4.0 and 3.0 protocols of the OData specification.
     * 
     * The communication with the OData service is through HTTP calls.
     * 
     * The OData provider is divided in two separate components: the metadata provider, and the data provider.
     * 
     * The metadata provider, implemented by the ODataMetadataProvider class, allows to select the entity (table) inside the 
     * OData service being accessed, to create a data source item.
     * 
     * The data provider, implemented by this ODataProvider class, reads the service $metadata document, builds the query 
     * for the selected entity and loads the data through an ODataJSONClient, which implements the paging as needed by 
     * the OData protocol.
     * 
     */
    public class ODataProvider : BaseDataProvider
    {
        #region Supporting definitions
        
        // Constants 
        public override string ProviderKey
        {
            get
            {
                return ProviderKeys.ODataProviderKey;
            }
        }

        // The number of rows to check to determine the properties of open entities (see version 3.0 of protocol)
        private const int MAX_ROWS_TO_INFER_OPEN_TYPES = 100;

        // Default page size
        private const int DEFAULT_PAGE_SIZE = 100;

        // Common stateless metadata parser
        static readonly ODataMetadataParser _metadataParser;

        /// <summary>
        /// The parser lives in a static field, so every provider instance and every request shares
        /// this one object. EnsureMetadata and VerifyConnection both use it.
        /// </summary>
        static ODataProvider()
        {
            _metadataParser = new ODataMetadataParser();
        }

        public ODataProvider() { }

        #endregion

        #region Metadata provider methods

        public override IMetadataProvider GetMetadataProvider()
        {
            return new ODataMetadataProvider();
        }

        #endregion

        #region IDataProvider implementation

        public override string GetProviderId()
        {
            return "ODATAPROVIDER";
        }

        /// <summary>
        /// Anonymous access is accepted for any context and data source; neither argument is
        /// inspected.
        /// </summary>
        protected override bool SupportAnonymousAuthentication(IDataLayerContext context, BaseDataSource ds)
        {
            return true;
        }

        public override bool IsColumnSelectionSupported(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            return true;
        }

        /// <summary>
        /// Matches LoadDistinctValues, which fails every call, so distinct requests are never
        /// routed to this provider.
        /// </summary>
        public override bool IsDistinctSupported(BaseDataSource ds, BaseDataSourceItem dsItem, Field field)
        {
            return false;
        }

        public override bool IsDistinctWithAdditionalFieldsSupported(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            return false;
        }

        /// <summary>
        /// Only six number rules are reported unsupported: top or bottom items, top or bottom
        /// percent, and above or below average. Every other number rule and every non-number filter
        /// returns true and reaches ODataFilterBuilder.ProcessFilters through GetJSONClient.
        /// </summary>
        public override bool IsFilterSupported(BaseDataSource ds, BaseDataSourceItem dsItem, Field field, Filter filter)
        {
            if (filter is NumberFilter)
            {
                DashboardNumberRuleType ruleType = ((NumberFilter)filter).RuleType;

                if (ruleType == DashboardNumberRuleType.TopItems
                    || ruleType == DashboardNumberRuleType.BottomItems
                    || ruleType == DashboardNumberRuleType.TopPercent
                    || ruleType == DashboardNumberRuleType.BottomPercent
                    || ruleType == DashboardNumberRuleType.AboveAverage
                    || ruleType == DashboardNumberRuleType.BelowAverage)
                {
                    return false;
                }
            }
            return true;
        }
        
        #endregion

        #region Metadata
        
        /// <summary>
        /// Asks for the same 100 rows that EnsureMetadata reads to infer open-type properties.
        /// </summary>
        protected override int GetRequiredRowsForSchema()
        {
            return ODataProvider.MAX_ROWS_TO_INFER_OPEN_TYPES;
        }

        /// <summary>
        /// The data source is taken from the request's own list, and its "Url" becomes the metadata
        /// base URL. The returned TaskHandle is the one EnsureMetadata attaches its inference load
        /// to. The schema is built only after any open-type inference has finished, so inferred
        /// properties show up as columns.
        /// </summary>
        public override TaskHandle GetSchema(IDataLayerContext context, ProviderSchemaRequest request, DataLayerSchemaSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            BaseDataSource ds = DashboardModelUtils.GetDataSourceFromList(request.DataSourceItem, request.DataSources);

            return ODataAuthenticationHandler.RunWithAuthenticationInfo(context, request.RequestContext, ds, delegate(AuthenticationInfo authenticationInfo)
            {
                string url = (string)ds.Properties.GetObjectValue("Url");

                TaskHandle task = new TaskHandle();

                EnsureMetadata(context, request.RequestContext, request.DataSourceItem, request.CacheSettings, url, authenticationInfo, task, delegate(object entityTypeObj, object metadataObj)
                {
                    ODataBaseType entityType = (ODataBaseType)entityTypeObj;
                    List<TableSchemaColumn> schemaItems = CreateSchema(entityType);
                    handler(schemaItems);
                }, errorHandler);

                return task;
            }, errorHandler);
        }

        /// <summary>
        /// Calls successHandler with (type, metadata) once the type named by the item is resolved
        /// and, for open types, inferred. A missing name, an unknown type or a failed client build
        /// goes to errorHandler instead, and successHandler is never called. The task parameter
        /// collects the inference load so the caller's handle covers it.
        /// </summary>
        private static void EnsureMetadata(IDataLayerContext context, RequestContext requestContext, BaseDataSourceItem dataSourceItem, RequestCacheSettings cacheSettings, string serviceUrl, AuthenticationInfo credentials, TaskHandle task, DoubleObjectBlock successHandler, DataLayerErrorBlock errorHandler)
        {
            BaseDataSource ds = DashboardModelUtils.GetDataSource(dataSourceItem, requestContext);

            // Casting the anonymous method to ObjectBlock gives it the delegate type that the call
            // expects.
            _metadataParser.GetMetadata(context, requestContext, cacheSettings, serviceUrl, ds, credentials, task,    (ObjectBlock)delegate(Object value)
            {
                ODataServiceMetadata metadata = (ODataServiceMetadata)value;

                // Two URLs are in play. This item-level URL is passed on as the entity URL, while
                // serviceUrl is the data source base used for metadata and the client's base URL.
                string serviceRootUrl = (string)dataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_Url);
                string entityFullName = (string)dataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_EntityType);
                string functionQName = (string)dataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_FunctionQName);

                // Without an entity name there is nothing to look up, so the request ends here.
                if (entityFullName == null)
                {
                    errorHandler(new ReportPlusError("OData entity has not been set"));
                    return;
                }

                // The name must match a type in the metadata; on a null result the request fails
                // with the name in the message.
                ODataBaseType entityType = metadata.GetType(entityFullName);

                if (entityType == null)
                {
                    errorHandler(new ReportPlusError("Invalid OData entity or complex type: " + entityFullName));
                    return;
                }

                // Closed types, and open types whose flag shows inference was already done, skip
                // straight to successHandler.
                if (ODataProvider.ShouldInferOpenTypeProperties(entityType, metadata))
                {
                    ODataJSONOpenTypeAnalyzer openTypeAnalyzer = new ODataJSONOpenTypeAnalyzer(entityType, metadata);

                    // No filters, custom query or selected fields are passed, so this client reads
                    // whole rows for the analyzer. A null client means GetJSONClient has already
                    // reported the error.
                    ODataJSONClient client = ODataProvider.GetJSONClient(serviceUrl, serviceRootUrl, entityFullName, functionQName, credentials, metadata, null, null, null, dataSourceItem.Parameters, openTypeAnalyzer, ds.PreemptiveAuthentication(), context, requestContext, errorHandler);

                    if (client == null)
                    {
                        return;
                    }

                    // Keeps the client alive while the asynchronous load runs. Both callbacks
                    // release it, so it is released whether the load succeeds or fails.
                    AsyncObjectRetainer retainer = AsyncObjectRetainer.CreateRetainer();
                    retainer.RetainObject(client);

                    // The rows read here go to a loader that is not used afterwards. Only what the
                    // analyzer sees of them matters.
                    NullDataLoader dummyDataLoader = new NullDataLoader();
                    task.AddInternalTask(client.LoadDataForEntity(context, requestContext, dataSourceItem.Parameters, null, dummyDataLoader, ODataProvider.MAX_ROWS_TO_INFER_OPEN_TYPES, 
                    delegate()
                    {
                        retainer.StopRetainingObject(client);
                        // Inference runs before successHandler, so CreateSchema or LoadData sees
                        // the added properties on the type.
                        openTypeAnalyzer.InferSchemaIntoType();
                        successHandler(entityType, metadata);
                    },
                    delegate(ReportPlusError error)
                    {
                        retainer.StopRetainingObject(client);
                        errorHandler(error);
                    }));
                }
                else
                {
                    successHandler(entityType, metadata);
                }

            }, errorHandler);
        }

        private static bool ShouldInferOpenTypeProperties(ODataBaseType type, ODataServiceMetadata metadata)
        {
            return type.IsOpenType && !type.OpenTypePropertiesAlreadyInfered;
        }

        /// <summary>
        /// Returns one column per Edm-typed property, in property order, with its type mapped to a
        /// dashboard type. For example, ID (Edm.Int32), Name (Edm.String) and a complex Address
        /// property give two columns, ID and Name.
        /// </summary>
        private List<TableSchemaColumn> CreateSchema(ODataBaseType type)
        {
            List<TableSchemaColumn> schema = new List<TableSchemaColumn>();

            for (int i = 0; i < type.Properties.Count; i++)
            {
                ODataProperty prop = (ODataProperty)type.Properties[i];

                // Skip navigation properties
                if (!prop.IsEdmType())
                {
                    continue;
                }

                var schemaColumn = new TableSchemaColumn();
                schemaColumn.Name = prop.Name;
                schemaColumn.Type = ODataMetadataParser.MapEdmTypeToDashboardDataType(prop.Type);

                schema.Add(schemaColumn);
            }

            return schema;
        }

        #endregion

        #region Rows

        /// <summary>
        /// Runs under resolved authentication. The data source "Url" feeds EnsureMetadata, and the
        /// item-level URL becomes the client's entity URL. The handle is returned before any data
        /// arrives; the load task is added to it later.
        /// </summary>
        public override TaskHandle LoadData(IDataLayerContext context, ProviderDataRequest request, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return ODataAuthenticationHandler.RunWithAuthenticationInfo(context, request.RequestContext, request.DataSource, delegate(AuthenticationInfo authenticationInfo)
            {
                string serviceRootUrl = (string)request.DataSource.Properties.GetObjectValue("Url");
                TaskHandle task = new TaskHandle();

                // The resolved type object is not used here; GetJSONClient looks the type up again
                // by name in the same metadata.
                EnsureMetadata(context,request.RequestContext,request.DataSourceItem, request.CacheSettings, serviceRootUrl, authenticationInfo, task, delegate(object entityTypeObj, object metadataObj)
                {
                    ODataServiceMetadata metadata = (ODataServiceMetadata)metadataObj;

                    string serviceRootUrlStr = (string)request.DataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_Url);
                    string entityFullName = (string)request.DataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_EntityType);
                    string functionQName = (string)request.DataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_FunctionQName);

                    EntitiesQuery customQuery = null;

                    // A custom query is accepted either as an EntitiesQuery instance or in
                    // dictionary form, which is converted to one.
                    if (request.DataSourceItem.Parameters.ContainsKey(SettingsConstants.RPCustomQuery))
                    {
                        object customQueryObj = request.DataSourceItem.Parameters.GetObjectValue(SettingsConstants.RPCustomQuery);

                        if (customQueryObj is EntitiesQuery)
                        {
                            customQuery = (EntitiesQuery)customQueryObj;
                        }
                        else
                        {
                            customQuery = new EntitiesQuery((Dictionary<string, object>)customQueryObj);
                        }
                    }

                    // No analyzer is passed, so GetJSONClient takes the branch that sends $select,
                    // $expand and $filter values.
                    ODataJSONClient client = ODataProvider.GetJSONClient(serviceRootUrl, serviceRootUrlStr, entityFullName, functionQName, authenticationInfo, metadata, request.Filters, customQuery, request.SelectedFields, request.DataSourceItem.Parameters, null, request.DataSource.PreemptiveAuthentication(),context,request.RequestContext,errorHandler);

                    if (client == null)
                    {
                        return;
                    }

                    // An item-level "PageSize" parameter replaces the default page size of 100
                    // that GetJSONClient set.
                    if (request.DataSourceItem.Parameters.ContainsKey("PageSize"))
                    {
                        client.PageSize = request.DataSourceItem.Parameters.GetIntValue("PageSize");
                    }

                    AsyncObjectRetainer retainer = AsyncObjectRetainer.CreateRetainer();
                    retainer.RetainObject(client);

                    // A missing MaxRows is unwrapped to 0 before it is passed to
                    // LoadDataForEntity.
                    int maxRows = NativeDataLayerUtility.UnwrapInt(request.MaxRows, 0);
                    task.AddInternalTask(client.LoadDataForEntity(context, request.RequestContext, request.DataSourceItem.Parameters, null, loader, maxRows, 
                    delegate()
                    {
                        retainer.StopRetainingObject(client);
                        handler();
                    },
                    delegate(ReportPlusError error)
                    {
                        retainer.StopRetainingObject(client);
                        errorHandler(error);
                    }));

                },errorHandler);

                return task;

            },errorHandler);
        }

        /// <summary>
        /// Reports the error at once and returns a fresh TaskHandle that has no internal tasks.
        /// </summary>
        public override TaskHandle LoadDistinctValues(IDataLayerContext context, ProviderFieldDataRequest request, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("OData.LoadDistinctValues Not Supported"));
            return new TaskHandle();
        }

        /// <summary>
        /// Steps run in a fixed order. First the type and the optional function import are checked;
        /// either failure is reported and null is returned. Then filters, selection and the
        /// function import are processed, with their errors collected. Last comes a client
        /// configured either for open-type inference (analyzer given) or for a selective query.
        /// </summary>
        private static ODataJSONClient GetJSONClient(String baseUrl, String entityUrl, String entityQualifiedName, String functionQName, AuthenticationInfo credentials, ODataServiceMetadata metadata, List<Field> filters, EntitiesQuery customQuery, List<Field> selectedFields, NativeTypedDictionary dsiParameters, ODataJSONOpenTypeAnalyzer openTypeAnalyzer, bool preemptiveAuthentication, IDataLayerContext dataLayerContext, RequestContext requestContext, DataLayerErrorBlock errorHandler)
        {
            ODataBaseType entityType = metadata.GetType(entityQualifiedName);

            if (entityType == null)
            {
                errorHandler(new ReportPlusError("Invalid OData entity or complex type: " + entityQualifiedName));
                return null;
            }

            ODataFunctionImport functionImport = null;
            // A function import is looked up only when a qualified name is given, and only in the
            // default entity container.
            if(functionQName != null)
            {
                functionImport = metadata.DefaultEntityContainer.GetFunctionImport(functionQName);

                if(functionImport == null)
                {
                    errorHandler(new ReportPlusError("Invalid OData function import: " + functionQName));
                    return null;
                }
            }

	        // Filter and function-import errors are captured here rather than forwarded, so
	        // processing continues. Each new error overwrites the previous one, so only the last
	        // is reported below, once, before returning null.
	        ReportPlusError processingError = null;

	        DataLayerErrorBlock errorHandlerBlock = delegate(ReportPlusError error)
	        {
		        processingError = error;
	        };

            ODataFilterBuilder filterBuilder = CreateFilterBuilder(metadata, dataLayerContext, requestContext);
            filterBuilder.ProcessFilters(filters, errorHandlerBlock);

            // The query builder runs in both branches; its QueryParameters are used by both. Its
            // select, expand and mapping output is used only when there is no analyzer.
            ODataQueryBuilder queryBuilder = CreateQueryBuilder(metadata);
            queryBuilder.ProcessQuery(entityType, selectedFields, customQuery);

            if(functionImport != null)
            {
                // Processing a function import rewrites the entity URL, so the client requests the
                // function rather than the entity set.
                entityUrl = queryBuilder.ProcessFunctionImport(entityUrl, functionImport, dsiParameters, errorHandlerBlock);
            }

	        if (processingError != null)
	        {
		        errorHandler(processingError);
		        return null;
	        }

            ODataJSONClient client = null;

            CPDictionary queryParameters = queryBuilder.QueryParameters;

            ODataParameterNameResolver parameterNameResolver = CreateParameterNameResolver(metadata);
            // Both protocol versions page through the same top-based strategy, which receives the
            // version flag.
            ODataPagingStrategy pagingStrategy = CreatePagingStrategy(parameterNameResolver, metadata);

            // With an analyzer, no select, expand or filter is sent, so full rows come back and
            // the mapping starts empty.
            if (openTypeAnalyzer != null)
            {
                client = new ODataJSONClient(baseUrl, entityUrl, parameterNameResolver, null, null, null, queryParameters, openTypeAnalyzer, pagingStrategy, ODataProvider.DEFAULT_PAGE_SIZE, preemptiveAuthentication);

                // The OData providers results from the metadata schema information
                client.PropertiesMapping = new JSONPropertiesMapping();
            }
            else
            {
                string oDataSelect = queryBuilder.GetSelectValue();
                string oDataExpand = queryBuilder.GetExpandValue();
                string oDataFilter = filterBuilder.GetFilterValue();

                client = new ODataJSONClient(baseUrl, entityUrl, parameterNameResolver, oDataSelect, oDataExpand, oDataFilter, queryParameters, null, pagingStrategy, ODataProvider.DEFAULT_PAGE_SIZE, preemptiveAuthentication);

                // The OData providers results from explicit columns information and the filters
                client.PropertiesMapping = queryBuilder.GetPropertiesMapping();
            }

            // Credentials are set after construction, on whichever client branch was taken.
            client.Credentials = credentials;
            return client;
        }

        /// <summary>
        /// Only metadata flagged as version 3 gets the V3 helper; anything else gets V4. The two
        /// factories below follow the same rule.
        /// </summary>
        private static ODataParameterNameResolver CreateParameterNameResolver(ODataServiceMetadata metadata)
        {
            if (metadata.IsVersion3)
            {
                return new ODataParameterNameResolverV3();
            }
            else
            {
                return new ODataParameterNameResolverV4();
            }
        }

        private static ODataFilterBuilder CreateFilterBuilder(ODataServiceMetadata metadata, IDataLayerContext dataLayerContext, RequestContext requestContext)
        {
            if (metadata.IsVersion3)
            {
                return new ODataFilterBuilderV3(dataLayerContext, requestContext);
            }
            else
            {
                return new ODataFilterBuilderV4(dataLayerContext, requestContext);
            }
        }

        private static ODataQueryBuilder CreateQueryBuilder(ODataServiceMetadata metadata)
        {
            if (metadata.IsVersion3)
            {
                return new ODataQueryBuilderV3(metadata);
            }
            else
            {
                return new ODataQueryBuilderV4(metadata);
            }
        }

        private static ODataPagingStrategy CreatePagingStrategy(ODataParameterNameResolver parameterNameResolver, ODataServiceMetadata metadata)
        {
            return new ODataPagingTopStrategy(parameterNameResolver, metadata.IsVersion3);
        }

        #endregion

        #region Backend validation

        /// <summary>
        /// When the request carries authentication info, it is used directly, with empty
        /// credentials unwrapped; otherwise the handler resolves it. Success only means the
        /// metadata could be fetched through GetMetadataFromServer, which gets no cache settings.
        /// The metadata itself is discarded.
        /// </summary>
        public override TaskHandle VerifyConnection(IDataLayerContext context, ProviderVerifyConnectionRequest request, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            string serviceRootUrl = (string)request.DataSource.Properties.GetObjectValue("Url");
            AuthenticationInfo authenticationInfo = request.AuthenticationInfo;

            if (authenticationInfo != null)
            {
                return _metadataParser.GetMetadataFromServer(context, request.Context, serviceRootUrl, request.DataSource, ProvidersHelper.UnwrapEmptyCredentials(authenticationInfo), delegate(Object metadata)
                {
                    handler();
                },errorHandler);
            }

            return ODataAuthenticationHandler.RunWithAuthenticationInfo(context, request.Context, request.DataSource, delegate(AuthenticationInfo resolvedAuthInfo)
            {
                return _metadataParser.GetMetadataFromServer(context, request.Context, serviceRootUrl, request.DataSource, resolvedAuthInfo, delegate(Object metadata)
                {
                    handler();
                }, errorHandler);
            }, errorHandler);
        }


        #endregion
    }
}
