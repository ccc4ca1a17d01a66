/*
 * Provides the SQL Server data provider. It hands out the metadata provider and creates
 * MsSqlClient instances bound to the right database. It names tables and procedures as bracketed
 * three-part identifiers and picks the SQL Server query builder, query generator and aggregation
 * storage types. Server aggregation is used only for items that are not procedures and whose
 * ServerAggregationMode property is present and true. Stored procedures run in two asynchronous
 * steps: parameter metadata is fetched first, then an exec statement is built from the item's
 * parameter values and run, with one cancel handle covering both steps.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql {
public class MsSqlServerProvider : Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlBaseProvider, Infragistics.ReportPlus.DataLayer.IServerSideProcessingTransformer {
    public MsSqlServerProvider() : 
            base(true, Infragistics.ReportPlus.DataLayer.Engine.Util.SqlIdentifierDelimiterType.SquareBrackets) {
    }
    public override string ProviderKey { 
		get {
			return Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.SQLServerProviderKey;
		}
	}
	public override string GetProviderId() {
        return this.ProviderKey; 
    }
    /// <summary>
    /// Creates a new metadata provider on each call, with impersonation, blending and optional
    /// server aggregation all enabled. RunStoredProcedure casts the result to
    /// MsSqlServerMetadataProvider.
    /// </summary>
    public override Infragistics.ReportPlus.DataLayer.Api.IMetadataProvider GetMetadataProvider() {
        return new MsSqlServerMetadataProvider(this.ProviderKey, true, true, true); 
    }
    /// <summary>
    /// The item's Database property wins. When the item is null, or its value is null or empty, the
    /// data source's Database property is used.
    /// </summary>
    protected override Infragistics.ReportPlus.DataLayer.Providers.Sql.ISqlClient CreateClient(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
        MsSqlClient client = new MsSqlClient(); 
        string database = dsItem == null ? null : (string)dsItem.Properties.GetObjectValue("Database"); 
        if (string.IsNullOrEmpty(database)) { 
            database = (string)ds.Properties.GetObjectValue("Database"); 
        }
        client.Database = database; 
        return (Infragistics.ReportPlus.DataLayer.Providers.Sql.ISqlClient)client;
    }
    /// <summary>
    /// Passes the table name, filters and contexts to an MsSqlQueryBuilder, then sets the selected
    /// fields on it.
    /// </summary>
    protected override SqlBaseQueryBuilder GetQueryBuilder(string tableName, System.Collections.Generic.List<Infragistics.ReportPlus.DashboardModel.Field> selectedFields, System.Collections.Generic.List<Infragistics.ReportPlus.DashboardModel.Field> filters, Infragistics.ReportPlus.DataLayer.IDataLayerContext dataLayerContext, Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext) {
        MsSqlQueryBuilder qb = new MsSqlQueryBuilder(tableName, filters, dataLayerContext, requestContext, null, null);
        qb.SelectedFields = selectedFields;
        return qb; 
    }
    /// <summary>
    /// Stored procedures never aggregate on the server. Other items do only when
    /// ServerAggregationMode is set on the item and true; a missing key counts as false.
    /// </summary>
    public override bool IsAggregationSupported(Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, Infragistics.ReportPlus.DashboardModel.SummarizationSpec summarization) {
        if (Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlBaseProvider.IsStoredProcedure(dsItem)) { 
            return false; 
        }
        if (!dsItem.Properties.ContainsKey(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.ServerAggregationMode)) { 
            return false; 
        }
        return dsItem.Properties.GetBoolValue(Infragistics.ReportPlus.DataLayer.Api.ProviderKeys.ServerAggregationMode); 
    } 
    protected override string GetTableName(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
        return GetElementName(dataSource, dsItem); 
    } 
    /// <summary>
    /// Anonymous authentication is allowed exactly when MsSqlClient reports impersonation support
    /// for this context and data source.
    /// </summary>
    protected override bool SupportAnonymousAuthentication(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DashboardModel.BaseDataSource ds) {
        return MsSqlClient.IsImpersonationSupported(context, ds);
    }
    protected override Infragistics.ReportPlus.DataLayer.Engine.BaseSqlQueryGenerator CreateQueryGenerator(string tableName, Infragistics.ReportPlus.DataLayer.Engine.DatasetMetadata metadata) {
        return new MsSqlQueryGenerator(tableName, metadata); 
    } 
    protected override Infragistics.ReportPlus.DataLayer.Engine.IDbDatasetStorage CreateAggregationDatasetStorage(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.IDataLayerUserContext userContext, string tableName, Infragistics.ReportPlus.DataLayer.Providers.Sql.ISqlClient client, Infragistics.ReportPlus.DataLayer.Engine.DatasetMetadata metadata, Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
        return new MsSqlAggregationDatasetStorage(context, userContext, tableName, (MsSqlClient)client, metadata, ds, dsItem);
    } 
    /// <summary>
    /// Builds [database].[schema].[element]. The Procedure property takes precedence over Table,
    /// and an empty or missing schema is replaced by dbo. For database Sales, no schema and table
    /// Order]s it returns [Sales].[dbo].[Order]]s].
    /// </summary>
    public static string GetElementName(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem) {
        string schema = (string)dsItem.Properties.GetObjectValue("Schema"); 
        string database = Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlBaseProviderModel.GetDatabaseName(dataSource, dsItem); 
        string elementName; 
        if (dsItem.Properties.ContainsKey("Procedure")) {
            elementName = (string)dsItem.Properties.GetObjectValue("Procedure"); 
        }
        else {
            elementName = (string)dsItem.Properties.GetObjectValue("Table"); 
        }
        System.Text.StringBuilder builder = new System.Text.StringBuilder();
        builder.Append("["); 
        builder.Append(EscapeIdentifier(database)); 
        builder.Append("].["); 
        builder.Append(EscapeIdentifier(schema != null && schema.Length > 0 ? schema : "dbo")); 
        builder.Append("].["); 
        builder.Append(EscapeIdentifier(elementName)); 
        builder.Append("]"); 
        return Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.GetStringFromBuilder(builder);
    } 
    /// <summary>
    /// Doubles each ] so the value cannot close its bracketed identifier early; null stays null.
    /// </summary>
    internal static string EscapeIdentifier(string value) {
        return value == null ? null : value.Replace("]", "]]");
    }
    protected override int GetRequiredRowsForSchema() {
        return base.GetRequiredRowsForSchema();
    }
    /// <summary>
    /// Fetches the procedure's parameters, output ones included, and in the callback builds exec
    /// followed by the three-part name and name=value pairs joined by ", ". Output parameters get
    /// NULL. Inputs take the item's parameter value as serialized by SerializeParameterValue, and a
    /// missing optional input gets NULL. For an input p1 that has a value and an output p2, the
    /// text reads exec [db].[dbo].[proc] p1=&lt;value&gt;, p2=NULL.
    /// </summary>
    protected override Infragistics.ReportPlus.DataLayer.Api.TaskHandle RunStoredProcedure(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.ProviderDataRequest request, Infragistics.ReportPlus.DataLayer.IDataLoader loader, Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        // Assigned inside the parameters callback once the data query starts, and read by the
        // cancel action.
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle dataTask = null; 
        MsSqlServerMetadataProvider provider = (MsSqlServerMetadataProvider) 
                this.GetMetadataProvider(); 
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle paramsTask = provider.GetParameters(context, (Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext)request.RequestContext, request.DataSource, request.DataSourceItem, true, new Infragistics.ReportPlus.DataLayer.DataLayerPropertyDescriptorListSuccessBlock((System.Collections.Generic.List<Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor> parameters) => {
                    MsSqlClient client = new MsSqlClient(); 
                    System.Text.StringBuilder callBuilder = new System.Text.StringBuilder();
                    callBuilder.Append("exec "); 
                    // GetTableName returns the bracketed three-part name from GetElementName, so
                    // the procedure name is already escaped.
                    callBuilder.Append(this.GetTableName(request.DataSource, request.DataSourceItem)); 
                    Infragistics.ReportPlus.DataLayer.NativeTypedDictionary dsItemParameters = request.DataSourceItem.Parameters; 
                    for (int i = 0; i < parameters.Count; i++) { 
                                Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor param = (Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor)parameters[i]; 
                                bool isOutput = param.Properties.GetBoolValue("IsOutputParameter"); 
                                bool isRequired = param.IsRequired; 
                                if (i > 0) {
                                    callBuilder.Append(","); 
                                }
                                callBuilder.Append(" "); 
                                callBuilder.Append(param.Name); 
                                callBuilder.Append("="); 
                                if (isOutput) {
                                    callBuilder.Append("NULL"); 
                                } else if (dsItemParameters.ContainsKey(param.Name)) {
                                    object value = dsItemParameters.GetObjectValue(param.Name); 
                                    string serialized = SerializeParameterValue(param, value, errorHandler); 
                                    if (serialized != null) {
                                        callBuilder.Append(serialized);
                                    } else {
                                        // A null serialized value ends the callback here, so no
                                        // data query runs.
                                        return;
                                    }
                                } else if (isRequired) {
                                    // A required input with no value on the item reports this
                                    // error, and the callback ends without running the procedure.
                                    errorHandler.Invoke(new Infragistics.ReportPlus.DataLayer.ReportPlusError("Parameter required: " + param.Name));
                                    return;
                                } else {
                                    callBuilder.Append("NULL");
                                }
                            }
                    string query = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.GetStringFromBuilder(callBuilder);
                    // The finished statement is logged before it runs.
                    this.LogQuery(query);
                    dataTask = client.RunDataQuery(context, (Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext)request.RequestContext, request.DataSource, request.DataSourceItem, query, request.SelectedFields, loader, handler, errorHandler);
                    return;
                }), errorHandler);
        // Cancelling stops the parameter lookup and, if it has started by then, the data query.
        return new Infragistics.ReportPlus.DataLayer.Api.TaskHandle( new Infragistics.ReportPlus.DataLayer.DataLayerAsyncBlock(() =>  {
                    paramsTask.Cancel();
                    if (dataTask != null) {
                        dataTask.Cancel();
                    }
                    return;
                }));
    }
}}
