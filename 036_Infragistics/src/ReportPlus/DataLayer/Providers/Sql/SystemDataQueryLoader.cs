using Infragistics.ReportPlus.ApiModels;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using System;
using System.Collections.Generic;
using System.Data;

namespace Infragistics.ReportPlus.DataLayer.Providers.Sql
{
    /// <summary>
    /// Implementation that provides an implementation of IDataLoader given a sql query and a loader interface.  The results 
    /// from the query are appended to the loader
    /// </summary>
    public class SystemDataQueryLoader
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="T:Infragistics.ReportPlus.DataLayer.Providers.Sql.SystemDataQueryLoader"/> class.
        /// </summary>
        /// <param name="connectionFactory">The factory that creates db connections</param>
        public SystemDataQueryLoader(Func<BaseDataSource, IDbConnection> connectionFactory)
        {
            this.connectionFactory = connectionFactory;
        }

        /// <summary>
        /// Returns a task handle that will load data asynchronously into the specified data loader.
        /// This call does not return proper data.  The loader is used to determine the schema and to
        /// append data
        /// </summary>
        /// <param name="serviceMan">Service man.</param>
        /// <param name="ds">Ds.</param>
        /// <param name="dsItem">Ds item.</param>
        /// <param name="sqlQuery">Sql query.</param>
        /// <param name="fieldList">Field list.</param>
        /// <param name="loader">Loader.</param>
        /// <param name="handler">The handler that is called when data has been loaded</param>
        /// <param name="errorHandlerOrig">The error handler invoked if data cannot be loaded</param>
        public TaskHandle RunDataQuery(Infragistics.Reveal.Core.IServiceLocator serviceMan, BaseDataSource ds, BaseDataSourceItem dsItem, String sqlQuery, List<Field> fieldList, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandlerOrig)
        {
            // Errors reported by the loader are captured rather than forwarded at once, so the
            // error handler is called at most once and only after the connection is disposed.
            ReportPlusError failure = null;
            DataLayerErrorBlock errorHandler = (ReportPlusError e) =>
            {
                failure = e;
            };

            TaskHandle handle = new TaskHandle();
            try
            {
                using (IDbConnection connection = connectionFactory(ds))
                {
                    // Open Connection and Spawn Command
                    connection.Open();
                    using (IDbCommand cmd = connection.CreateCommand())
                    {
                        // Set up the query
                        cmd.CommandText = sqlQuery;

                        // Set up the transformation
                        IDataRow row = loader.PreparedRow;

                        // Execute the Reader
                        IDataReader reader = cmd.ExecuteReader();

                        while (reader.Read())
                        {
                            // Values are read by ordinal, so the query's column order must match
                            // the loader's prepared row schema.
                            int count = row.FieldCount;
                            for (int n = 0; n < count; n++)
                            {
                                object value = reader[n];
                                // Both null and DBNull are stored as null values before any type
                                // coercion.
                                if (value == null || value is DBNull)
                                {
                                    row.SetNullValue(n);
                                }
                                else
                                {
                                    // Coerce data type if required
                                    DashboardDataType type = row.Schema[n].Type;
                                    switch (type)
                                    {
                                        case DashboardDataType.Number:
                                            Double? number = TypeHelperObject.ConvertToNullableDouble(value);
                                            // If conversion returns null, .Value throws and the
                                            // whole load ends in the catch with a single error.
                                            row.SetNumericValue(n, number.Value);
                                            break;
                                        case DashboardDataType.Date:
                                        case DashboardDataType.DateTime:
                                        case DashboardDataType.Time:
                                            DateTime? date = (DateTime?)TypeHelperObject.ConvertTo(value, type);
                                            row.SetDateValue(n, date.Value);
                                            break;
                                        default:
                                            String str = value as String ?? value.ToString();
                                            row.SetStringValue(n, str);
                                            break;
                                    }


                                }
                            }

                            // Returning false stops reading further rows; Finished is still called
                            // so the loader can close out.
                            bool result = loader.AppendRow(errorHandler);
                            if (!result)
                            {
                                break;
                            }
                        }
                        loader.Finished(false, errorHandler);
                    }
                }
            }
            catch (Exception e)
            {
                // Exceptions from opening, executing or converting end the load here and the
                // success handler is not called.
                errorHandlerOrig(ReportPlusError.CreateError(e));
                return handle;
            }

            // The work is synchronous, so the returned handle is already complete when the caller
            // gets it.
            if (failure == null)
            {
                handler();
            }
            else
            {
                errorHandlerOrig(failure);
            }

            return handle;
        }

        private readonly Func<BaseDataSource, IDbConnection> connectionFactory;
    }
}
