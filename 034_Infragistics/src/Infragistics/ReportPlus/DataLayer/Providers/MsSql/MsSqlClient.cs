/*
 * Runs SQL Server queries for the data layer and turns their results into dashboard rows or
 * metadata lists. Each public entry point resolves authentication through ProvidersHelper, then an
 * internal method builds a connection string, runs the work on the context's task executor under
 * the request user's impersonation, and reports results or mapped errors through callbacks. Each
 * internal method returns a TaskHandle whose action sets a captured flag that the background loop
 * checks between rows. Shared helpers build the connection string, map SQL Server types to
 * dashboard types, and translate exceptions. A static method also finds server instances on the
 * network by UDP broadcast.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.Text;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Providers.Sql;
using Microsoft.Data.SqlClient;
using MsSqlTypeMapping = System.Collections.Generic.IDictionary<System.Data.SqlDbType, Infragistics.ReportPlus.DashboardModel.DashboardDataType>;

namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql
{
    internal class MsSqlClient : ISqlClient
    {
        /// <summary>
        /// Shared by every instance; used only for the debug traces that bracket opening
        /// connections and reading rows.
        /// </summary>
        private static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("MsSqlClient");
        /// <summary>
        /// Default value for connection timeout. 
        /// </summary>
        private const int ConnectionTimeoutDefault = 45;
        /// <summary>
        /// When set to a non-empty value, GetConnectionString uses it ahead of the data source's
        /// database property.
        /// </summary>
        public string Database { get; set; }

        /// <summary>
        /// Lookup used by GetDataType. Binary, timestamp, variant, user-defined and structured
        /// types are read as strings. A SqlDbType missing from this table also becomes String,
        /// through the fallback in GetDataType.
        /// </summary>
        public static readonly MsSqlTypeMapping TypeMapping = new Dictionary<SqlDbType, DashboardDataType>
        {
            { SqlDbType.Bit, DashboardDataType.Number },
            { SqlDbType.TinyInt, DashboardDataType.Number },
            { SqlDbType.SmallInt, DashboardDataType.Number },
            { SqlDbType.Int, DashboardDataType.Number },
            { SqlDbType.BigInt, DashboardDataType.Number },
            { SqlDbType.Real, DashboardDataType.Number },
            { SqlDbType.Float, DashboardDataType.Number },
            { SqlDbType.SmallMoney, DashboardDataType.Number },
            { SqlDbType.Money, DashboardDataType.Number },
            { SqlDbType.Decimal, DashboardDataType.Number },
            { SqlDbType.SmallDateTime, DashboardDataType.DateTime },
            { SqlDbType.DateTime, DashboardDataType.DateTime },
            { SqlDbType.DateTime2, DashboardDataType.DateTime },
            { SqlDbType.DateTimeOffset, DashboardDataType.DateTime },
            { SqlDbType.Date, DashboardDataType.Date },
            { SqlDbType.Time, DashboardDataType.Time },
            { SqlDbType.Char, DashboardDataType.String },
            { SqlDbType.VarChar, DashboardDataType.String },
            { SqlDbType.Text, DashboardDataType.String },
            { SqlDbType.NChar, DashboardDataType.String },
            { SqlDbType.NVarChar, DashboardDataType.String },
            { SqlDbType.NText, DashboardDataType.String },
            { SqlDbType.Xml, DashboardDataType.String },
            { SqlDbType.UniqueIdentifier, DashboardDataType.String },

            { SqlDbType.Binary, DashboardDataType.String },
            { SqlDbType.VarBinary, DashboardDataType.String },
            { SqlDbType.Image, DashboardDataType.String },
            { SqlDbType.Timestamp, DashboardDataType.String },

            { SqlDbType.Variant, DashboardDataType.String },
            { SqlDbType.Udt, DashboardDataType.String },
            { SqlDbType.Structured, DashboardDataType.String },
        };

        /// <summary>
        /// Runs once, before the type is first used. Outside UWP it does nothing.
        /// </summary>
        static MsSqlClient()
        {
            // Opening a LocalDb connection is what makes the SqlClient library load here. Any
            // failure to open is swallowed, so the log line below is written whether or not the
            // connection succeeded.
            if (NativeReflectorUtility.IsRunningAsUwp())
            {
                try
                {
                    SqlConnection connection = new SqlConnection("Data Source=(LocalDb)\\MSSQLLocalDB;Initial Catalog=dummy;Integrated Security=SSPI;AttachDBFilename=|DataDirectory|\\dummy.mdf");
                    connection.Open();
                }
                catch
                {
                }
                LoggerFactory.Instance.GetLogger().Info("Forced initialization of MSSQL library for UWP app");
            }
        }

        /// <summary>
        /// Whether the datasource supports <see cref="IDataLayerContext.Impersonation"/>.
        /// 
        /// For Azure databases impersonation is not supported as the Security Principal is different and
        /// it's not the vanilla NTLM. See http://blogs.msdn.com/b/sqlazure/archive/2010/02/24/sql-azure-vs-sql-server-security-walkthrough.aspx
        /// 
        /// NOTE: authenticationInfo may be null indicating we will use native authentication. In this
        /// case there's also no way of knowing if impersonation should be used to we just assume aggregate
        /// support from the data layer context and the dsr. That is - if both support it we will use
        /// native auth.
        /// </summary>
        public static bool IsImpersonationSupported(IDataLayerContext context, BaseDataSource ds)
        {
            // Read before the check, though it is only used when the context supports
            // impersonation.
            String host = (String) ds.Properties.GetObjectValue("Host");
            if (context.Impersonation.IsImpersonationSupported())
            {
                // The match ignores case, so a host such as "MyServer.Database.Windows.NET" also
                // returns false.
                if (host != null && host.ToLowerInvariant().EndsWith(".database.windows.net"))
                {
                    return false;
                }

                return true;
            }

            return false;
        }

        /// <summary>
        /// The negated impersonation check goes to the helper, so it receives true whenever
        /// impersonation can't be used for this data source. The internal method runs with whatever
        /// authentication info the helper supplies.
        /// </summary>
        public TaskHandle RunMetadataQuery(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, string query, bool isDatabasesQuery, DataLayerListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return ProvidersHelper.RunWithAuthenticationInfo(
                context,
                requestContext,
                ds,
                !IsImpersonationSupported(context, ds),
                (authenticationInfo) => { return this.RunMetadataQueryInternal(context, requestContext, ds, authenticationInfo, query, isDatabasesQuery, handler, errorHandler); },
                errorHandler);
        }

        /// <summary>
        /// Reads every row of a free-form query into a list of row lists and passes the list to
        /// handler. Cancelling stops the read and suppresses the handler call.
        /// </summary>
        private TaskHandle RunMetadataQueryInternal(
            IDataLayerContext context,
            IDataLayerRequestContext requestContext,
            BaseDataSource ds,
            AuthenticationInfo authenticationInfo,
            string query,
            bool isDatabasesQuery,
            DataLayerListSuccessBlock handler,
            DataLayerErrorBlock errorHandler)
        {
            // A null authenticationInfo is allowed and means there are no explicit credentials.
            // Any other non-credentials type is rejected before any connection is attempted.
            if (authenticationInfo != null && !(authenticationInfo is AuthenticationCredentials))
            {
                errorHandler(new ReportPlusError(string.Format("Invalid credentials type for MS SQL provider")));
                return new TaskHandle();
            }

            AuthenticationCredentials credentials = (AuthenticationCredentials) authenticationInfo;
            // Pooling is on. The initial catalog is left out when listing databases, so that
            // listing works even if the configured database is missing or not yet chosen.
            string connectionString = this.GetConnectionString(context, ds, credentials, true, !isDatabasesQuery, errorHandler);

            // GetConnectionString has already reported the problem to errorHandler, so an empty
            // handle is returned without starting a task.
            if (connectionString == null)
            {
                return new TaskHandle();
            }

            // Captured by both the background delegate and the returned handle's action. That
            // captured variable is the only link between cancelling and the running query.
            bool cancelled = false;
            context.TaskExecutor.ExecuteAsync(() =>
            {
                try
                {
                    CPList result = new CPList();
                    context.Impersonation.RunImpersonated(requestContext.UserContext, credentials, () =>
                    {
                        using (SqlConnection connection = new SqlConnection(connectionString))
                        {
                            using (SqlCommand command = new SqlCommand(query, connection))
                            {
                                connection.Open();

                                // In seconds, and separate from the 45-second connect timeout set
                                // in the connection string.
                                command.CommandTimeout = 120;
                                SqlDataReader reader = command.ExecuteReader();

                                // The schema table holds one row per result column, so its row
                                // count is the column count.
                                int columnCount = reader.GetSchemaTable().Rows.Count;

                                // Cancellation is checked once per row. If the flag is set
                                // mid-read, the rows already read are dropped, because the handler
                                // is skipped below.
                                while (reader.Read() && !cancelled)
                                {
                                    CPList row = new CPList();
                                    for (int columnIndex = 0; columnIndex < columnCount; columnIndex++)
                                    {
                                        object value = reader[columnIndex];

                                        if (value == null || value is DBNull)
                                        {
                                            // this seems to be the convention in this context
                                            value = "";
                                        }

                                        row.Add(value);
                                    }

                                    result.Add(row);
                                }
                            }
                        }
                    });

                    // Runs only after the impersonated block has finished and the connection has
                    // been disposed.
                    if (!cancelled)
                    {
                        handler(result);
                    }
                }
                catch (Exception ex)
                {
                    // Any exception from connecting, executing or reading ends up here and is
                    // turned into a ReportPlusError by HandleException.
                    string host = (string)ds.Properties.GetObjectValue("Host");
                    HandleException(context, ex, host, ds.Id, errorHandler);
                }
            }, errorHandler);


            // to cancel the query just flip the flag
            return new TaskHandle(() => {
                cancelled = true;
            });
        }

        /// <summary>
        /// Follows the same authentication path as the query methods, then gives the caller's block
        /// an open connection.
        /// </summary>
        public TaskHandle RunWithConnection(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, BaseDataSourceItem dsItem, DataLayerObjectCreationBlock block, DataLayerErrorBlock errorHandler)
        {
            return ProvidersHelper.RunWithAuthenticationInfo(
                context,
                requestContext,
                ds,
                !IsImpersonationSupported(context, ds),
                (authenticationInfo) => { return this.RunWithConnectionInternal(context, requestContext, ds, dsItem, authenticationInfo, block, errorHandler); },
                errorHandler);
        }

        /// <summary>
        /// fieldList is accepted but not passed on. The loader alone decides how the rows are
        /// stored.
        /// </summary>
        public TaskHandle RunDataQuery(
                IDataLayerContext context,
                IDataLayerRequestContext requestContext,
                BaseDataSource ds,
                BaseDataSourceItem dsItem,
                string query,
                List<Field> fieldList,
                IDataLoader loader,
                DataLayerSuccessBlock handler,
                DataLayerErrorBlock errorHandler)
        {
            return ProvidersHelper.RunWithAuthenticationInfo(
                context,
                requestContext,
                ds,
                !IsImpersonationSupported(context, ds),
                (authenticationInfo) => { return this.RunDataQueryInternal(context, requestContext, ds, dsItem, authenticationInfo, query, loader, handler, errorHandler); },
                errorHandler);
        }

        /// <summary>
        /// Streams the result set into the loader in a fixed order. First Prepare runs with the
        /// schema, then each row's cells are set and AppendRow is called, and last Finished is
        /// called. Failures reported through the loader's callbacks are kept in loaderFailure and
        /// raised once the connection is closed.
        /// </summary>
        private TaskHandle RunDataQueryInternal(
                IDataLayerContext context,
                IDataLayerRequestContext requestContext,
                BaseDataSource ds,
                BaseDataSourceItem dsItem,
                AuthenticationInfo authenticationInfo,
                string query,
                IDataLoader loader,
                DataLayerSuccessBlock handler,
                DataLayerErrorBlock errorHandler)
        {
            if (authenticationInfo != null && !(authenticationInfo is AuthenticationCredentials))
            {
                errorHandler(new ReportPlusError(string.Format("Invalid credentials type for MS SQL provider")));
                return new TaskHandle();
            }

            var credentials = (AuthenticationCredentials) authenticationInfo;
            // Unlike the database-listing metadata query, data queries always include the initial
            // catalog when one is known.
            string connectionString = this.GetConnectionString(context, ds, credentials, true, true, errorHandler);

            if (connectionString == null)
            {
                return new TaskHandle();
            }

            bool cancelled = false;
            context.TaskExecutor.ExecuteAsync(() =>
            {
                try
                {
                    // Set from the loader's callbacks inside the impersonated block and read after
                    // it returns. Failures are reported outside the connection's lifetime.
                    ReportPlusError loaderFailure = null;
                    context.Impersonation.RunImpersonated(requestContext.UserContext, credentials, () =>
                    {
                        using (SqlConnection connection = new SqlConnection(connectionString))
                        using (SqlCommand command = new SqlCommand(query, connection))
                        {
                            // A per-query id that ties together the debug messages about opening,
                            // executing and finishing this connection.
                            string f = NativeStringUtility.GenerateUID();

                            {
                                string host = (string)ds.Properties.GetObjectValue("Host");
                                _logger.Debug("About to open connection to {} - {}", host, f);
                                connection.Open();
                                _logger.Debug("Opened connection to {} - {}", host, f);
                            }

                            // Data queries get 180 seconds, against 120 for metadata queries.
                            command.CommandTimeout = 180;

                            SqlDataReader reader = command.ExecuteReader();
                            _logger.Debug("Reader executed - {}", f);

                            DataTable dbSchema = reader.GetSchemaTable();

                            // Converts the provider's schema table into dashboard columns. The
                            // per-column types in datatypes below come from it and pick the setter
                            // used for each cell.
                            List<TableSchemaColumn> schema = GetSchema(dbSchema);

                            int columnCount = schema.Count;
                            DashboardDataType[] datatypes = new DashboardDataType[columnCount];

                            for (int i = 0; i < columnCount; i++)
                            {
                                datatypes[i] = schema[i].Type;
                            }

                            // A null result means the loader refused the schema. No rows are read
                            // then, and the flow continues to the loaderFailure check and then to
                            // Finished.
                            IDataRow rowValues = loader.Prepare(schema, context, (failure) => {
                                loaderFailure = failure;
                            });

                            if (rowValues != null)
                            {
                                while (reader.Read() && !cancelled)
                                {
                                    for (int columnIndex = 0; columnIndex < columnCount; columnIndex++)
                                    {

                                        object value;

                                        try
                                        {
                                            // A failed read of one cell is treated as null, so
                                            // that one bad cell does not abort the whole load.
                                            value = reader[columnIndex];
                                        }
                                        catch
                                        {
                                            // see issue #18480: Performance issue on big dataset using SQL Server Connector -takes to long to export then import to report desiner
                                            // some errors with Time data type are being thrown from <see cref="SqlDataReader.GetValues"></see> method but only when called with
                                            // all columns (an array of values passed in as the parameter)    
                                            // the current implementation seems to only fail when a *time* column exists in a table but didn't confirm for scenario above
                                            value = null;
                                        }



                                        if (value == null || value is DBNull)
                                        {
                                            // Null and DBNull both become an explicit null cell,
                                            // whatever the column's type.
                                            rowValues.SetNullValue(columnIndex);
                                        }
                                        else
                                        {

                                            DashboardDataType dataType = datatypes[columnIndex];

                                            switch (dataType)
                                            {
                                                case DashboardDataType.Number:
                                                    // If the conversion gives no double, the cell is
                                                    // stored as null rather than failing the row.
                                                    double? doubleValue = TypeHelperObject.ConvertToNullableDouble(value);
                                                    if (doubleValue == null)
                                                    {
                                                        rowValues.SetNullValue(columnIndex);
                                                    }
                                                    else
                                                    {
                                                        rowValues.SetNumericValue(columnIndex, doubleValue.Value);
                                                    }
                                                    break;
                                                case DashboardDataType.Time:
                                                case DashboardDataType.Date:
                                                case DashboardDataType.DateTime:
                                                    // ConvertTo is given the column's own dashboard
                                                    // type. Its result is cast to DateTime?, so Time,
                                                    // Date and DateTime columns all go through the date
                                                    // setter.
                                                    DateTime? dtValue = (DateTime?)TypeHelperObject.ConvertTo(value, datatypes[columnIndex]);
                                                    if (dtValue == null)
                                                    {
                                                        rowValues.SetNullValue(columnIndex);
                                                    }
                                                    else
                                                    {
                                                        rowValues.SetDateValue(columnIndex, dtValue.Value);
                                                    }
                                                    break;
                                                default:
                                                    // Values that are already strings are passed as they
                                                    // are. Any other value, such as a Guid from a
                                                    // UniqueIdentifier column, is stored as its
                                                    // ToString() text.
                                                    string strValue = (value as string) ?? value.ToString();
                                                    rowValues.SetStringValue(columnIndex, strValue);
                                                    break;
                                            }
                                        }
                                    }

                                    // added handling for when we get an error callback from the loader
                                    // and make sure we don't do anthing else after the error is hit
                                    // so we don't get an unhandled exception
                                    bool continueOnSuccess = loader.AppendRow((e) => {
                                        loaderFailure = e;
                                    });

                                    // The return leaves only the impersonated delegate. The outer
                                    // code still runs the loaderFailure check, and it calls
                                    // Finished when AppendRow stopped without reporting a failure.
                                    if (!continueOnSuccess)
                                    {
                                        return;
                                    }
                                }
                            }

                            _logger.Debug("Finished processing all rows - {}", f);
                        }
                    });

                    // A failure from Prepare or AppendRow wins over everything else. Finished is
                    // not called and the success handler does not run.
                    if (loaderFailure != null)
                    {
                        // we got an error while creating the data, return it now without finishing
                        errorHandler(loaderFailure);
                    }
                    else
                    {
                        // errors in finish need to be handled even if successful
                        bool finishSuccessful = loader.Finished(false, errorHandler);

                        // The loader is finished even after cancellation. Only the success
                        // notification depends on the flag and on Finished's result.
                        if (!cancelled && finishSuccessful)
                        {
                            handler.Invoke();
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Exceptions from inside the loader's callbacks or from Finished also come
                    // here, because they are thrown inside this try block.
                    string host = (string)ds.Properties.GetObjectValue("Host");
                    HandleException(context, ex, host, ds.Id, errorHandler);
                }
            }, errorHandler);


            // to cancel the query just flip the flag
            return new TaskHandle(() => {
                cancelled = true;
            });
        }

        /// <summary>
        /// Gives the caller's block a connection that is already open, while still impersonated.
        /// The connection is disposed as soon as the block returns, so the block must finish its
        /// work on it synchronously.
        /// </summary>
        private TaskHandle RunWithConnectionInternal(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, BaseDataSourceItem dsItem, AuthenticationInfo authenticationInfo, DataLayerObjectCreationBlock block, DataLayerErrorBlock errorHandler)
        {
            if (authenticationInfo != null && !(authenticationInfo is AuthenticationCredentials))
            {
                errorHandler(new ReportPlusError(string.Format("Invalid credentials type for MS SQL provider")));
                return new TaskHandle();
            }

            var credentials = (AuthenticationCredentials) authenticationInfo;
            string connectionString = this.GetConnectionString(context, ds, credentials, true, true, errorHandler);

            if (connectionString == null)
            {
                return new TaskHandle();
            }

            bool cancelled = false;
            context.TaskExecutor.ExecuteAsync(() =>
            {
                try
                {
                    object r = null;
                    context.Impersonation.RunImpersonated(requestContext.UserContext, credentials, () =>
                    {
                        using (SqlConnection connection = new SqlConnection(connectionString))
                        {
                            // Cancellation is only checked here, before opening. Once the block
                            // has been called it runs to completion.
                            if (!cancelled)
                            {
                                string f = NativeStringUtility.GenerateUID();

                                {
                                    object host = ds.Properties.GetObjectValue("Host");
                                    _logger.Debug("About to open connection to {} - {}", host, f);
                                    connection.Open();
                                    _logger.Debug("Opened connection to {} - {}", host, f);
                                }

                                // The block may return a follow-up ExecutionBlock. That block is
                                // invoked after the connection is disposed and outside
                                // impersonation.
                                r = block(connection);
                            }
                        }
                    });

                    if (r is ExecutionBlock)
                    {
                        ((ExecutionBlock)r)();
                    }
                }
                catch (Exception ex)
                {
                    string host = (string)ds.Properties.GetObjectValue("Host");
                    HandleException(context, ex, host, ds.Id, errorHandler);
                }
            }, errorHandler);


            // to cancel the query just flip the flag
            return new TaskHandle(() => {
                cancelled = true;
            });
        }

        /// <summary>
        /// With no authentication info supplied, the helper resolves it the same way as for
        /// queries. Info supplied by the caller is checked directly instead.
        /// </summary>
        public TaskHandle VerifyConnection(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, AuthenticationInfo authenticationInfo, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (authenticationInfo == null)
            {
                return ProvidersHelper.RunWithAuthenticationInfo(
                    context,
                    requestContext,
                    ds,
                    !IsImpersonationSupported(context, ds),
                    (authInfo) => { return this.VerifyConnectionInternal(context, requestContext, ds, authInfo, handler, errorHandler); },
                    errorHandler);
            }
            else
            {
                // NOTE: do not unwrap credentials before passing on to VerifyConnectionInternal as verification of existing unwrapped credentials should be done
                AuthenticationInfo unwrapped = ProvidersHelper.UnwrapEmptyCredentials(authenticationInfo);
                // Empty credentials are acceptable only when impersonation can stand in for them.
                // Otherwise the error carries the data source id so that the caller can ask for
                // credentials.
                if (unwrapped == null && !IsImpersonationSupported(context, ds))
                {
                    ReportPlusError error = new ReportPlusError(ReportPlusErrorCode.Unauthorized_NoCredentialsDefined, "Authentication not configured", /*innerException*/null);
                    error.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID, ds.Id);
                    errorHandler(error);
                    return new TaskHandle();
                }
                else
                {
                    return this.VerifyConnectionInternal(context, requestContext, ds, unwrapped, handler, errorHandler);
                }
            }
        }

        /// <summary>
        /// Checks connectivity by opening and closing one connection. Pooling is disabled so that
        /// an existing pooled connection can't hide bad credentials or an unreachable server.
        /// </summary>
        private TaskHandle VerifyConnectionInternal(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, AuthenticationInfo authenticationInfo, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (authenticationInfo != null && !(authenticationInfo is AuthenticationCredentials))
            {
                errorHandler(new ReportPlusError(string.Format("Invalid credentials type for MS SQL provider")));
                return new TaskHandle();
            }

            var credentials = (AuthenticationCredentials) authenticationInfo;
            // Pooling is off for the reason given above, and the database is included so that
            // access to it is checked too.
            string connectionString = this.GetConnectionString(context, ds, credentials, false, true, errorHandler);

            if (connectionString == null)
            {
                return new TaskHandle();
            }

            context.TaskExecutor.ExecuteAsync(() =>
            {
                try
                {
                    context.Impersonation.RunImpersonated(requestContext.UserContext, credentials, () =>
                    {
                        using (SqlConnection connection = new SqlConnection(connectionString))
                        {
                            connection.Open();
                        }
                    });

                    // Called only when Open has not thrown.
                    handler(/*no result in this case*/);
                }
                catch (Exception ex)
                {
                    string host = (string)ds.Properties.GetObjectValue("Host");
                    HandleException(context, ex, host, ds.Id, errorHandler);
                }
            }, errorHandler);

            // The returned handle has no action, so verification can't be cancelled.
            return new TaskHandle();
        }

        /// <summary>
        /// Builds the connection string from the data source properties and the credentials. It
        /// returns null, after calling errorHandler, only when the host is missing or empty.
        /// </summary>
        protected virtual String GetConnectionString(IDataLayerContext context, BaseDataSource ds, AuthenticationCredentials credentials, bool pooling, bool includeDatabase, DataLayerErrorBlock errorHandler)
        {
            string host = (string)ds.Properties.GetObjectValue("Host");

            if (string.IsNullOrEmpty(host))
            {
                errorHandler(new ReportPlusError("Invalid 'Host'. A value is required."));
                return null;
            }

            // port
            int port;
            // A missing port is stored as -1, and any value that is not positive is later left out
            // of the data source.
            if (ds.Properties.ContainsKey(EngineConstants.PortPropertyName))
            {
                port = ds.Properties.GetIntValue(EngineConstants.PortPropertyName);
            }
            else
            {
                port = -1; // undefined
            }

            // database
            string database = Database;
            // The Database property set on this client wins. The data source's database property
            // is only the fallback.
            if (string.IsNullOrEmpty(database))
            {
                database = (string) ds.Properties.GetObjectValue(EngineConstants.DatabasePropertyName);
            }

            SqlConnectionStringBuilder builder = new SqlConnectionStringBuilder();
            // For example, host "sql01" with port 1433 becomes "sql01,1433", while the same host
            // with no port property stays "sql01".
            builder.DataSource = port > 0 ? string.Format("{0},{1}", host, port) : host;

            if (includeDatabase && !string.IsNullOrEmpty(database))
            {
                builder.InitialCatalog = database;
            }

            bool hasCredentials = !string.IsNullOrWhiteSpace(credentials?.User);
            bool hasDomain = !string.IsNullOrWhiteSpace(credentials?.Domain);

            // Windows authentication is chosen when there is no user name, or when the user name
            // comes with a domain.
            bool useNativeImpersonation = (!hasCredentials || hasDomain);

            if (useNativeImpersonation == false || (hasCredentials == true && context.Impersonation.IsImpersonationWithCredentialsSupported() == false))
            {
                builder.UserID = ((hasDomain ? credentials.Domain + "\\" : "") + credentials?.User);
                builder.Password = credentials?.Password;
            }

            builder.ConnectTimeout = ConnectionTimeoutDefault;
            builder.Pooling = pooling;

            // Set only when the property exists, so the builder's own default applies otherwise.
            if (ds.Properties.ContainsKey(EngineConstants.MsSqlTrustServerCertificate))
            {
                builder.TrustServerCertificate = ds.Properties.GetBoolValue(EngineConstants.MsSqlTrustServerCertificate, false);
            }

            string connectionString = builder.ToString();

            if (ds.Properties.ContainsKey(EngineConstants.MsSqlEncrypt))
            {
                // Encrypt is appended as raw text after the builder's output. The later pair then
                // comes after anything the builder wrote for the same keyword.
                connectionString = connectionString + ";Encrypt=" + ((ds.Properties.GetBoolValue(EngineConstants.MsSqlEncrypt, false)) ? "True" : "False");
            }
            else
            {
                //MSSQL config value for legacy connector is set to false by default in the code, so this didn't show up in the UI, and hence remained false for default MSSQL connections even though the default in the Microsoft.Connectors.Connection library is set to true
                connectionString = connectionString + ";Encrypt=False";
            }

            if (useNativeImpersonation)
            {
                connectionString = connectionString + ";Integrated Security=True"; // Use windows authentication
            }

            return connectionString;
        }

        /// <summary>
        /// Virtual so that a subclass can change the mapping. Here any SqlDbType not in TypeMapping
        /// becomes String.
        /// </summary>
        protected virtual DashboardDataType GetDataType(SqlDbType dbType)
        {
            if (!TypeMapping.ContainsKey(dbType))
            {
                return DashboardDataType.String;
            }
            else
            {
                return TypeMapping[dbType];
            }
        }

        /// <summary>
        /// Every failure path in this client ends here. Each call ends with exactly one
        /// errorHandler call.
        /// </summary>
        protected virtual void HandleException(IDataLayerContext context, Exception exc, String host, String dsId, DataLayerErrorBlock errorHandler)
        {
            SqlException sqlException = exc as SqlException;
            // SQL errors other than 53 are mapped through the metadata provider's table. Only an
            // authentication failure gets the data source id attached.
            if (sqlException != null && sqlException.Number != 53)
            {
                var error = new ReportPlusError(MsSqlServerMetadataProvider.GetRPErrorCodeFromProviderErrorCode(sqlException.Number), sqlException.Message, exc);
                if (error.ErrorCode == ReportPlusErrorCode.Unauthorized_AuthenticationFailed)
                {
                    error.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID, dsId);
                }
                errorHandler(error);
                return;
            }

            // Server lookup fails
            if (sqlException != null && sqlException.Number == 53)
            {
                // Error 53 is reported with ErrorCode None and the original message, and the
                // exception is kept as the inner exception.
                var error = new ReportPlusError(ReportPlusErrorCode.None, sqlException.Message, sqlException);
                errorHandler(error);
                return;
            }

            // Exceptions that are not SqlException, such as ones thrown by the loader or by a
            // caller's block, go through the generic factory.
            errorHandler(ReportPlusError.CreateError(exc));
        }

        /// <summary>
        /// Expects the standard SqlClient schema table, with one row per result column and the
        /// ColumnName, ProviderType and DataTypeName columns. ProviderType is cast directly to
        /// SqlDbType.
        /// </summary>
        private List<TableSchemaColumn> GetSchema(DataTable dbSchema)
        {
            List<TableSchemaColumn> schema = new List<TableSchemaColumn>();
            foreach (DataRow row in dbSchema.Rows)
            {
                TableSchemaColumn newCol = new TableSchemaColumn();
                newCol.Name = row["ColumnName"] as string;
                // The label starts out equal to the column name, since the result set has no
                // separate display name.
                newCol.Label = newCol.Name;
                newCol.Type = GetDataType((SqlDbType) row["ProviderType"]);

                string dataType = row["DataTypeName"] as string;

                NativeTypedDictionary properties = new NativeTypedDictionary();
                if (dataType != null)
                {
                    // Keeps the server's type name, such as "nvarchar", for later use. It is not
                    // set when the schema table has no name.
                    properties.SetObjectValue("DataType", dataType);
                }

                newCol.Properties = properties;

                schema.Add(newCol);
            }

            return schema;
        }

        /// <summary>
        /// Broadcasts one UDP request on port 1434 and gathers every reply that arrives before a
        /// receive times out. It then parses the text into server instance objects. New instances
        /// are added to the list passed in, or to a new list when it is null.
        /// </summary>
        public static CPList DiscoverInstances(CPList sqlInstances)
        {
            //create a list to store the results  
            CPList instances = sqlInstances != null ? sqlInstances : new CPList();

            // collect all already known instances that we can prepopulate our lists with, d avoid getting errors
            CPDictionary knownInstances = new CPDictionary();
            // Each existing entry must be a MsSqlServerInstance, or the cast throws before any
            // broadcast is sent.
            for (int i = 0; i < instances.Count; i++)
            {
                MsSqlServerInstance knownInstance = (MsSqlServerInstance)instances[i];
                // Builds keys of the form "instance\server", or just the server name when there is
                // no instance name.
                string serverName = knownInstance.InstanceName == null ? "" : knownInstance.InstanceName + @"\";
                knownInstances[serverName + knownInstance.ServerName] = 1;
            }

            //create a udp client  
            Socket client = new Socket(AddressFamily.InterNetwork,SocketType.Dgram, ProtocolType.Udp); 
            // Broadcast must be enabled before SendTo can reach IPAddress.Broadcast.
            client.EnableBroadcast = true;  
            // In milliseconds. Each Receive waits at most one second, so collection stops after
            // the first silent second.
            client.ReceiveTimeout = 1000;  

            //create the udp endpoint - broadcast to 255.255.255.255 at port 1434  
            IPEndPoint endpoint = new IPEndPoint(IPAddress.Broadcast, 1434);  

            //udp datagram - single byte 0x02   
            //http://msdn.microsoft.com/en-us/library/cc219746(PROT.10).aspx  
            byte[] datagram = { 0x02 };  

            //broadcast the datagram at the endpoint  
            client.SendTo(datagram, endpoint);  

            //listen for replies to particular udp datagram
            byte[] buffer = new byte[65535];  
            // Replies from all servers are joined into this one string, which is parsed once after
            // the loop.
            string data="";  
            try  
            {  
                // keep reading replies until the receive timeout ends the loop
                while (true)
                {
                    // The loop only ends when Receive throws. Normally that is the timeout, which
                    // is caught and logged below.
                    int received = client.Receive(buffer);
                    if (received > 3)
                    {
                        // Each reply's payload starts at byte 3, and bytes 1–2 hold its stated
                        // length. For example, 120 bytes received with a stated length of 117
                        // reads 117 characters. A stated length larger than the data received is
                        // cut down to the bytes actually received.
                        data+=Encoding.ASCII.GetString(buffer,3,Math.Min(received - 3, BitConverter.ToUInt16(buffer,1)));
                    }
                }
            }
            catch (Exception e)
            {
                LoggerFactory.Instance.GetLogger().Info("Exception catched: {}", e);
            }

            buffer = new byte[1024];
            client.SendTo(datagram, endpoint);
            client.Close();

            // Parses the joined reply text into the same list that is returned, so entries already
            // present stay ahead of the discovered ones.
            MsSqlServerInstance.ServerInstanceListFromRawMessage(instances, data);
            return instances;
        }
    }
}
