/*
 * An Azure SQL data source item whose two constructors only forward their arguments to the SQL
 * Server item base.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Reveal.Sdk.Data.Microsoft.SqlServer
{
    public class RVAzureSqlDataSourceItem : RVSqlServerDataSourceItem
    {
        public RVAzureSqlDataSourceItem(RVAzureSqlDataSource dataSource) : base(dataSource)
        {
        }

        /// <summary>
        /// Also passes an existing model item to the base constructor.
        /// </summary>
        public RVAzureSqlDataSourceItem(RVAzureSqlDataSource dataSource, BaseDataSourceItem modelDataSourceItem) : base(dataSource, modelDataSourceItem)
        {
        }
    }
}
