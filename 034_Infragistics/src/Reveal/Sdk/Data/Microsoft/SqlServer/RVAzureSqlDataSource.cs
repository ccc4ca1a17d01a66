/*
 * An Azure SQL data source that reuses every SQL Server setting and round-trip step, differing
 * only in the provider key it reports.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data.Microsoft.SqlServer
{
    public class RVAzureSqlDataSource : RVSqlServerDataSource
    {
        protected override string ProviderKey => ProviderKeys.AzureSQLProviderKey;

        public RVAzureSqlDataSource() : base() { }

        /// <summary>
        /// Reads the same schema, database and certificate settings from the model as the SQL
        /// Server base.
        /// </summary>
        internal RVAzureSqlDataSource(BaseDataSource modelDataSource) : base(modelDataSource) { }
    }
}
