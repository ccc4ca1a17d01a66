/*
 * Points every SQL Server data item of a dashboard at the server and database held in the shared
 * config parameters, keeping the item's table, schema, query and procedure. The
 * oBmsRevealConfigParameters field must be set before Reveal calls these methods.
 */
using Reveal.Sdk.Data;
using Reveal.Sdk.Data.Microsoft.SqlServer;
using System;
using System.Threading.Tasks;

namespace QuaveTra.Utilities {
    public class BmsDataSourceProvider : IRVDataSourceProvider {
        public TorsatraRevealConfigParameters oBmsRevealConfigParameters;
        /// <summary>
        /// Returns the filter's data item as is, so global filters leave the source unchanged.
        /// </summary>
        public Task<RVDataSourceItem> ChangeDashboardFilterDataSourceItemAsync(Reveal.Sdk.RVDashboardFilter globalFilter, RVDataSourceItem dataSourceItem) {
            return Task.FromResult(dataSourceItem);
        }

        /// <summary>
        /// Create a new DataSource connection for a dashboard, change properties such as: host server, database name, Title, Description etc…
        /// </summary>
        /// <param name="dataSourceItem"></param>
        /// <returns></returns>
        public Task<RVDataSourceItem> ChangeDataSourceItemAsync(RVDataSourceItem dataSourceItem) {
            // Only SQL Server items are rebuilt; any other item type gets a null result at the
            // end.
            if (dataSourceItem is RVSqlServerDataSourceItem oRVSqlServerDataSourceItem) {
                //Create a new RVSqlServerDataSource with the new Host and Database after the user changes the mapping/datasource
                RVSqlServerDataSource newDataSource = new RVSqlServerDataSource() {
                    Host = oBmsRevealConfigParameters.SqlServerNameVisual,
                    Database = oBmsRevealConfigParameters.DatabaseNameVisual,
                    Id = "Some new unique ID - " + Guid.NewGuid().ToString(),
                    Title = "Primary Visual DB",
                    ProcessDataOnServerDefaultValue = false,
                    ProcessDataOnServerReadOnly = false
                };

                // A new GUID suffix gives each call distinct source and item Ids. Table, schema,
                // custom query, procedure and its parameters are copied, so the dashboard reads
                // the same data from the configured host and database.
                RVSqlServerDataSourceItem newDataSourceItem = new RVSqlServerDataSourceItem(newDataSource) {
                    Id = "SqlServerDataSourceItemId Visual - " + Guid.NewGuid().ToString(),
                    Title = "Server: " + oBmsRevealConfigParameters.SqlServerNameVisual + " - Database: " + oBmsRevealConfigParameters.DatabaseNameVisual,
                    Description = "Updated connection to database:" + oBmsRevealConfigParameters.DatabaseNameVisual,
                    Table = oRVSqlServerDataSourceItem.Table,
                    Schema = oRVSqlServerDataSourceItem.Schema,
                    CustomQuery = oRVSqlServerDataSourceItem.CustomQuery,
                    Procedure = oRVSqlServerDataSourceItem.Procedure,
                    ProcedureParameters = oRVSqlServerDataSourceItem.ProcedureParameters,
                    DefaultRefreshRate = 0
                };
                return Task.FromResult((RVDataSourceItem)newDataSourceItem);
            }
            return Task.FromResult((RVDataSourceItem)null);
        }
    }
}
