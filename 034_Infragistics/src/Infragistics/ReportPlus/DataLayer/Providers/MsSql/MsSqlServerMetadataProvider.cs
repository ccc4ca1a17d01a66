/*
 * Supplies SQL Server metadata to the data layer: the features the provider reports, the
 * databases, tables, views and procedures a server holds, and the parameters a procedure takes.
 * Each listing method builds a T-SQL text, runs it through a new MsSqlClient, and turns the
 * returned rows into SqlDatabaseInfo, SqlElementInfo or PropertyDescriptor objects for the
 * caller's handler. Rows are lists of column values read by position. The listing methods are
 * asynchronous and return a TaskHandle the caller can cancel. The sybase flag changes the database
 * fallback query and turns off Windows current-user authentication.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql {
public class MsSqlServerMetadataProvider : Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlBaseMetadataProvider, Infragistics.ReportPlus.DataLayer.Api.IMetadataServerDiscovery {
    /// <summary>
    /// When true, GetDatabases reads sysdatabases without the master.. prefix, and
    /// GetProviderMetadata reports Windows current-user authentication as unsupported.
    /// </summary>
    protected bool sybase; 
    protected override int GetDefaultPort() {
        return 1433;
    }
    /// <summary>
    /// Built lazily on the first call to GetAuthenticationErrorCodes and kept for the process;
    /// holds the provider error numbers that count as authentication failures.
    /// </summary>
    private static Infragistics.CPList _authenticationErrorCodes; 
    private static Infragistics.CPList GetAuthenticationErrorCodes() {
        if (_authenticationErrorCodes == null) { 
            _authenticationErrorCodes = (Infragistics.CPList)new Infragistics.CPList();
            _authenticationErrorCodes.Add((object)4060);
            _authenticationErrorCodes.Add((object)18452);
            _authenticationErrorCodes.Add((object)18456);
            _authenticationErrorCodes.Add((object)18470);
        }
        return _authenticationErrorCodes;
    }
    /// <summary>
    /// Maps a provider error number to a ReportPlus category. The four numbers in the
    /// authentication list give AUTHENTICATION_ERROR; every other number, including 0, gives
    /// CONNECTION_ERROR.
    /// </summary>
    public static Infragistics.ReportPlus.DataLayer.ReportPlusErrorCode GetRPErrorCodeFromProviderErrorCode(int code) {
        if ((bool)GetAuthenticationErrorCodes().Contains(code)) {
            return Infragistics.ReportPlus.DataLayer.ReportPlusErrorCode.AUTHENTICATION_ERROR; 
        } 
        return Infragistics.ReportPlus.DataLayer.ReportPlusErrorCode.CONNECTION_ERROR; 
    } 
    /// <summary>
    /// These four fields are set once by the constructor and read by GetProviderId and
    /// GetProviderMetadata.
    /// </summary>
    protected string _providerId; 
    protected bool _impersonationSupported; 
    protected bool _blendingSupported; 
    protected bool _serverSideAggregationOptional; 
    public MsSqlServerMetadataProvider(string providerId, bool impersonationSupported, bool blendingSupported, bool serverSideAggregationOptional) :  
            base() 
    {
        this._providerId = providerId; 
        this._impersonationSupported = impersonationSupported; 
        this._blendingSupported = blendingSupported; 
        this._serverSideAggregationOptional = serverSideAggregationOptional; 
    }
    protected override string GetProviderId() {
        return this._providerId;
    }
    protected override string GetMainProviderIcon() {
        return null;
    }
    /// <summary>
    /// Builds a new list on each call with the calculated-field function names reported in the
    /// provider metadata; a name left out here is not listed as supported.
    /// </summary>
    private static System.Collections.Generic.List<string> GetSupportedPreCalculatedFunctions() {
        System.Collections.Generic.List<string> supportedFns = new System.Collections.Generic.List<string>();
        supportedFns.Add("ABS");
        supportedFns.Add("AND");
        supportedFns.Add("APPLYTIMEZONE");
        supportedFns.Add("CONCATENATE");
        supportedFns.Add("CURRENTTIMEZONE");
        supportedFns.Add("DATE");
        supportedFns.Add("DATEDIFF");
        supportedFns.Add("DATEVALUE");
        supportedFns.Add("DAY");
        supportedFns.Add("ENDOFMONTH");
        supportedFns.Add("FALSE");
        supportedFns.Add("FIND");
        supportedFns.Add("FORMATDATE");
        supportedFns.Add("FYEAR");
        supportedFns.Add("HOUR");
        supportedFns.Add("IF");
        supportedFns.Add("LEN");
        supportedFns.Add("LOG");
        supportedFns.Add("LOG10");
        supportedFns.Add("LOWER");
        supportedFns.Add("MID");
        supportedFns.Add("MILLISECOND");
        supportedFns.Add("MINUTE");
        supportedFns.Add("MONTH");
        supportedFns.Add("MONTHNAME");
        supportedFns.Add("NOT");
        supportedFns.Add("OR");
        supportedFns.Add("QUARTER");
        supportedFns.Add("REPLACE");
        supportedFns.Add("SECOND");
        supportedFns.Add("SIGN");
        supportedFns.Add("SQRT");
        supportedFns.Add("TIME");
        supportedFns.Add("TRIM");
        supportedFns.Add("TRUE");
        supportedFns.Add("UPPER");
        supportedFns.Add("YEAR");
        return supportedFns;
    } 
    /// <summary>
    /// Only tables and views can be aggregated on the server; procedures get false here.
    /// </summary>
    protected override bool ElementSupportsServerAggregation(Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType elementType) {
        return elementType == Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.TABLE || elementType == Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.VIEW;
    }
    /// <summary>
    /// Server aggregation is on by default for exactly the element types that support it, so a new
    /// table or view starts with it enabled.
    /// </summary>
    protected override bool GetDefaultServerAggregationMode(Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType elementType) {
        return elementType == Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.TABLE || elementType == Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.VIEW;
    }
    /// <summary>
    /// Starts from the base class metadata and overrides the SQL Server flags. Windows current-user
    /// authentication needs three things: the constructor flag, impersonation support from the
    /// context, and sybase being false. Machine learning integration follows the blending flag.
    /// </summary>
    public override Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata GetProviderMetadata(Infragistics.ReportPlus.DataLayer.IDataLayerContext context) {
        Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata pMeta = base.GetProviderMetadata(context); 
        pMeta.IsWindowsCurrentUserAuthenticationSupported = this._impersonationSupported && context.Impersonation.IsImpersonationSupported() && !this.sybase; 
        pMeta.IsBlendingSupported = this._blendingSupported; 
        pMeta.IsMachineLearningIntegrationSupported = this._blendingSupported; 
        pMeta.SupportedPreCalculatedFunctions = GetSupportedPreCalculatedFunctions(); 
        pMeta.ServerSideAggregationSupported = true; 
        pMeta.ServerSideAggregationOptional = this._serverSideAggregationOptional; 
        pMeta.SameDatasourceServerSideCompositeSupported = true; 
        return pMeta; 
    } 
    /// <summary>
    /// Asks for the database list with sp_databases first. A sysdatabases query serves as the
    /// fallback when that returns no rows, and it uses the master.. prefix only when sybase is
    /// false.
    /// </summary>
    protected override Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetDatabases(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext, Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, Infragistics.ReportPlus.DataLayer.DataLayerListSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        string databasesQuery = "exec sp_databases";
        string alternateQuery; 
        if (this.sybase) {
            alternateQuery = "select name as DATABASE_NAME from sysdatabases"; 
        }
        else {
            alternateQuery = "select name as DATABASE_NAME from master..sysdatabases"; 
        }
        MsSqlClient client = new MsSqlClient(); 
        return this.GetDatabases(context, requestContext, ds, client, databasesQuery, alternateQuery, handler, errorHandler); 
    } 
    /// <summary>
    /// Runs query; if it yields zero rows and an alternate is given, it calls itself with the
    /// alternate and a null alternate. The fallback therefore happens at most once, and an empty
    /// fallback result reaches the handler as an empty list. Non-empty rows pass through
    /// CreateDatabases to the handler.
    /// </summary>
    private Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetDatabases(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext, Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, MsSqlClient client, string query, string alternateQuery, Infragistics.ReportPlus.DataLayer.DataLayerListSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        // Captured by both lambdas: it is set only when the fallback query starts, and it is read
        // when the returned handle is cancelled.
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle internalTask = null; 
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle mainTask = client.RunMetadataQuery(context, requestContext, ds, query, true, new Infragistics.ReportPlus.DataLayer.DataLayerListSuccessBlock((databases) => {
                    if (databases.Count == 0 && alternateQuery != null) { 
                        internalTask = this.GetDatabases(context, requestContext, ds, client, alternateQuery, null, handler, errorHandler); 
                        return;
                    } 
                    handler.Invoke(CreateDatabases(databases)); 
                    return;
                }), errorHandler); 
        return  
            new Infragistics.ReportPlus.DataLayer.Api.TaskHandle( 
                    new Infragistics.ReportPlus.DataLayer.DataLayerAsyncBlock( () =>  
                        { 
                            // Cancels the first query every time, and the fallback only if it had
                            // been started by then.
                            mainTask.Cancel();
                            if (internalTask != null) { 
                                internalTask.Cancel();
                            }
                            return;
                        }));
    }
    /// <summary>
    /// Builds three queries for one database: sp_tables filtered to TABLE, sp_tables filtered to
    /// VIEW, and a read of INFORMATION_SCHEMA.ROUTINES for procedures. A Schema property on the
    /// data source narrows all three to that schema; otherwise '%' matches every owner. The queries
    /// go in this order, starting at index 0, to the base class GetDbElements, and AddDbElements
    /// turns each result into elements.
    /// </summary>
    protected override Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetTablesAndViews(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext, Infragistics.ReportPlus.DashboardModel.BaseDataSource ds, string database, Infragistics.ReportPlus.DataLayer.DataLayerListSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        string schema = null; 
        if (ds.Properties.ContainsKey("Schema")) { 
            schema = (string)ds.Properties.GetObjectValue("Schema"); 
        }
        System.Text.StringBuilder tablesQueryBuilder = new System.Text.StringBuilder();
        System.Text.StringBuilder viewsQueryBuilder = new System.Text.StringBuilder();
        System.Text.StringBuilder procedureQueryBuilder = new System.Text.StringBuilder();
        if (schema == null) {
            // The sp_tables arguments are name pattern, owner pattern, qualifier (the database)
            // and a quoted type list. For database Sales this yields exec sp_tables
            // '%','%','Sales',"'TABLE'".
            tablesQueryBuilder.Append("exec sp_tables '%','%','"); 
            // Literals have their single quotes doubled, and the bracketed database name has its ]
            // doubled. A database named O'Brien therefore becomes 'O''Brien' and stays inside its
            // quotes.
            tablesQueryBuilder.Append(EscapeLiteral(database)); 
            tablesQueryBuilder.Append("',\"'TABLE'\"");
            viewsQueryBuilder.Append("exec sp_tables '%','%','"); 
            viewsQueryBuilder.Append(EscapeLiteral(database)); 
            viewsQueryBuilder.Append("',\"'VIEW'\"");
            procedureQueryBuilder.Append("SELECT SPECIFIC_CATALOG, SPECIFIC_SCHEMA, SPECIFIC_NAME, ROUTINE_TYPE FROM ["); 
            procedureQueryBuilder.Append(MsSqlServerProvider.EscapeIdentifier(database)); 
            procedureQueryBuilder.Append("].INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_TYPE='PROCEDURE' ORDER BY SPECIFIC_NAME ASC");
        } else {
            tablesQueryBuilder.Append("exec sp_tables '%','" + EscapeLiteral(schema) + "','"); 
            tablesQueryBuilder.Append(EscapeLiteral(database)); 
            tablesQueryBuilder.Append("',\"'TABLE'\"");
            viewsQueryBuilder.Append("exec sp_tables '%','" + EscapeLiteral(schema) + "','"); 
            viewsQueryBuilder.Append(EscapeLiteral(database)); 
            viewsQueryBuilder.Append("',\"'VIEW'\"");
            procedureQueryBuilder.Append("SELECT SPECIFIC_CATALOG, SPECIFIC_SCHEMA, SPECIFIC_NAME, ROUTINE_TYPE FROM ["); 
            procedureQueryBuilder.Append(MsSqlServerProvider.EscapeIdentifier(database)); 
            procedureQueryBuilder.Append("].INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_TYPE='PROCEDURE'"); 
            procedureQueryBuilder.Append("AND SPECIFIC_SCHEMA='" + EscapeLiteral(schema) + "' ORDER BY SPECIFIC_NAME ASC");
        }
        string tablesQuery = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.GetStringFromBuilder(tablesQueryBuilder);
        string viewsQuery = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.GetStringFromBuilder(viewsQueryBuilder);
        string procedureQuery = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.GetStringFromBuilder(procedureQueryBuilder);
        // The client is bound to the target database before any of the three queries runs.
        MsSqlClient client = new MsSqlClient();
        client.Database = database; 
        Infragistics.CPList result = 
                (Infragistics.CPList) 
                new Infragistics.CPList(); 
        Infragistics.CPList queriesInfo = 
                (Infragistics.CPList) 
                new Infragistics.CPList(); 
        queriesInfo.Add((object)new Infragistics.ReportPlus.DataLayer.Providers.Sql.QueryInfo(tablesQuery, Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.TABLE)); 
        queriesInfo.Add((object)new Infragistics.ReportPlus.DataLayer.Providers.Sql.QueryInfo(viewsQuery, Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.VIEW)); 
        queriesInfo.Add((object)new Infragistics.ReportPlus.DataLayer.Providers.Sql.QueryInfo(procedureQuery, Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.PROCEDURE)); 
        return this.GetDbElements(context, requestContext, ds, client, database, queriesInfo, 0, result, handler, errorHandler); 
    } 
    /// <summary>
    /// Doubles each single quote so the value can sit inside a '...' T-SQL literal; null stays
    /// null.
    /// </summary>
    private static string EscapeLiteral(string value) {
        return value == null ? null : value.Replace("'", "''");
    }
    /// <summary>
    /// Interface entry point. It leaves out output parameters, which RunStoredProcedure in
    /// MsSqlServerProvider asks for through the public overload.
    /// </summary>
    public override Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetParameters(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.Api.MetadataProviderParametersRequest request, Infragistics.ReportPlus.DataLayer.DataLayerPropertyDescriptorListSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        return this.GetParameters(context, (Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext)request.Context, request.DataSource, request.DataSourceItem, false, handler, errorHandler); 
    } 
    /// <summary>
    /// Reads a procedure's parameters from sys.parameters joined to sys.procedures and sys.types.
    /// The procedure is matched by the object_id of the bracketed three-part name from
    /// MsSqlServerProvider.GetElementName, and rows are ordered by parameter_id. Each kept row
    /// becomes a single-valued PropertyDescriptor with an IsOutputParameter flag; it is required
    /// when the type is not nullable.
    /// </summary>
    public Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetParameters(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.ReportPlus.DataLayer.IDataLayerRequestContext requestContext, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, bool includeOutputParams, Infragistics.ReportPlus.DataLayer.DataLayerPropertyDescriptorListSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        System.Text.StringBuilder queryBuilder = new System.Text.StringBuilder();
        // The column positions are 0 order, 1 name, 2 upper-cased type name, 3 nullable and 4
        // is_output; the callback reads the record by these indexes.
        queryBuilder.Append("SELECT pa.parameter_id AS [order], pa.name AS [name], UPPER(t.name) AS [type], "); 
        queryBuilder.Append("t.is_nullable AS[nullable], pa.is_output AS [is_output] "); 
        queryBuilder.Append("FROM "); 
        queryBuilder.Append("sys.parameters AS pa "); 
        queryBuilder.Append("INNER JOIN sys.procedures AS p on pa.object_id = p.object_id "); 
        queryBuilder.Append("INNER JOIN sys.types AS t on pa.system_type_id = t.system_type_id AND pa.user_type_id = t.user_type_id "); 
        queryBuilder.Append("WHERE "); 
        queryBuilder.Append("p.object_id=object_id('"); 
        queryBuilder.Append(EscapeLiteral(MsSqlServerProvider.GetElementName(dataSource, dsItem))); 
        queryBuilder.Append("') "); 
        queryBuilder.Append("ORDER BY "); 
        queryBuilder.Append("[order] ASC");
        string query = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.GetStringFromBuilder(queryBuilder);
        MsSqlClient client = new MsSqlClient();
        // The client uses the data source item's Database property, not the data source's.
        client.Database = (string)dsItem.Properties.GetObjectValue("Database"); 
        // Set by the cancel action. The callback checks it before each row and, once it is set,
        // returns without calling the handler.
        var cancelled = false;
        client.RunMetadataQuery(context, requestContext, dataSource, query, false, new Infragistics.ReportPlus.DataLayer.DataLayerListSuccessBlock((dbResult) => {
                    System.Collections.Generic.List<Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor> parameters = new System.Collections.Generic.List<Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor>(); 
                    for (int i = 0; i < dbResult.Count; i++) {
                        if (cancelled) { 
                            return;
                        }
                        Infragistics.CPList record = (Infragistics.CPList)dbResult[i]; 
                        bool isOutput = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.ToBoolean(record[4]); 
                        // Output parameters are skipped unless includeOutputParams is true.
                        if (!isOutput || includeOutputParams) {
                            string paramName = (string)record[1];
                            string sqlType = (string)record[2];
                            bool isNullable = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.ToBoolean(record[3]);
                            Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor param = (Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor) 
                                        new Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor(); 
                            param.Name = paramName; 
                            param.IsRequired = !isNullable;
                            param.MultiValued = false;
                            param.Type = MsSqlServerMetadataProvider.GetParameterType(sqlType); 
                            param.HasDynamicValidValues = false; 
                            param.Properties.SetBoolValue("IsOutputParameter", isOutput); 
                            parameters.Add(param); 
                        }
                    }
                    handler.Invoke(parameters);
                    return; 
                }), errorHandler); 
        return  
            new Infragistics.ReportPlus.DataLayer.Api.TaskHandle( 
                    new Infragistics.ReportPlus.DataLayer.DataLayerAsyncBlock( () =>  
                        { 
                            cancelled = true;
                            return; 
                        }));
    } 
    /// <summary>
    /// Maps an upper-cased SQL type name to a descriptor type by exact, case-sensitive match. A
    /// null and any unlisted name, such as DECIMAL or BIT, fall back to STRING. For example,
    /// DATETIME2 gives DATETIME and REAL gives NUMBER.
    /// </summary>
    private static Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType GetParameterType(string sqlType) {
        if (sqlType == null || sqlType.Equals("VARCHAR") || 
            sqlType.Equals("CHAR") || 
            sqlType.Equals("NCHAR") || 
            sqlType.Equals("NVARCHAR")) { 
            return Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType.STRING; 
        } else if (sqlType.Equals("INT") || sqlType.Equals("INTEGER")) { 
            return Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType.INTEGER;
        } else if (sqlType.Equals("FLOAT") || 
            sqlType.Equals("DOUBLE") || 
            sqlType.Equals("REAL") || 
            sqlType.Equals("NUMERIC")) { 
            return Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType.NUMBER;
        } else if (sqlType.Equals("DATE")) {
            return Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType.DATE;
        } else if (sqlType.Equals("DATETIME") || sqlType.Equals("DATETIME2")) {
            return Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType.DATETIME;
        } else if (sqlType.Equals("TIME")) {
            return Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType.TIME; 
        }
        return Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType.STRING; 
    } 
    /// <summary>
    /// Takes the first column of each row as a database name and returns SqlDatabaseInfo objects
    /// sorted by name without regard to case. For example, master, Sales and archive come out as
    /// archive, master, Sales.
    /// </summary>
    private static Infragistics.CPList CreateDatabases(Infragistics.CPList dbRecords) {
        Infragistics.CPList databases = (Infragistics.CPList) 
                new Infragistics.CPList(); 
        for (int i = 0; i < dbRecords.Count; i++) {
            Infragistics.CPList dbRecord = (Infragistics.CPList)dbRecords[i];
            Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlDatabaseInfo database = 
                    (Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlDatabaseInfo) 
                    new Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlDatabaseInfo(); 
            database.Name = (string)dbRecord[0]; 
            databases.Add((object)database); 
        }
        Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.SortList(databases, new Infragistics.ReportPlus.DataLayer.DataLayerCompareBlock((a, b) => {
                    string valueA = ((Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlDatabaseInfo)a).Name;
                    string valueB = ((Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlDatabaseInfo)b).Name;
                    return Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.CompareLiteralCaseInsensitive(valueA, valueB); 
                }));
        return databases; 
    } 
    /// <summary>
    /// Turns one query's rows into SqlElementInfo objects and appends them to result. sp_tables and
    /// the ROUTINES query both put the schema in column 1, the name in column 2 and the type in
    /// column 3, so one reader fits all three. Rows are skipped when they have fewer than four
    /// columns, when the type is not TABLE, VIEW or PROCEDURE, or when the schema is a system
    /// schema outside master.
    /// </summary>
    protected override void AddDbElements(string database, Infragistics.CPList result, Infragistics.CPList dbRecords, Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType elementType) {
        for (int i = 0; i < dbRecords.Count; i++) { 
                Infragistics.CPList dbRecord = (Infragistics.CPList)dbRecords[i]; 
                if (dbRecord.Count >= 4) { 
                    string type = (string)dbRecord[3]; 
                    Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementInfo element = 
                            (Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementInfo) 
                            new Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementInfo(); 
                    if (type.Equals("TABLE")) {
                        element.ElementType = Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.TABLE;
                    } else if (type.Equals("VIEW")) {
                        element.ElementType = Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.VIEW;
                    } else if (type.Equals("PROCEDURE")) {
                        element.ElementType = Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlElementType.PROCEDURE;
                    } else {
                        continue; 
                    }
                    element.Name = (string)dbRecord[2]; 
                    element.Schema = (string)dbRecord[1]; 
                    if (!MsSqlServerMetadataProvider.ExcludeSystemObject(database, element.Schema)) {
                        result.Add((object)element);
                    }
                }
            }
    }
    /// <summary>
    /// Returns true for the sys and INFORMATION_SCHEMA schemas, matched case-sensitively, except in
    /// the master database, where nothing is excluded. A null schema is kept. database must not be
    /// null, because Equals is called on it.
    /// </summary>
    private static bool ExcludeSystemObject(string database, string schema) {
        if (database.Equals("master")) { 
            return false;
        } 
        return schema != null && (schema.Equals("sys") || schema.Equals("INFORMATION_SCHEMA")); 
    } 
    /// <summary>
    /// Runs instance discovery synchronously and calls the handler before returning. The TaskHandle
    /// it returns is built without a cancel block.
    /// </summary>
    public Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetNetworkInstances(Infragistics.ReportPlus.DataLayer.IDataLayerContext context, Infragistics.CPList networkInstances, Infragistics.ReportPlus.DataLayer.DataLayerListSuccessBlock handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler) {
        handler.Invoke(MsSqlClient.DiscoverInstances(networkInstances)); 
        return new Infragistics.ReportPlus.DataLayer.Api.TaskHandle(); 
    }
} }
