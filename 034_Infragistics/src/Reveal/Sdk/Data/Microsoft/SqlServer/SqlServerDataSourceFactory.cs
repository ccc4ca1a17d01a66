/*
 * Builds SQL Server SDK objects from stored models. A data source model becomes an
 * RVSqlServerDataSource, and an item model gets its own new data source created from the parent
 * model.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Reveal.Sdk.Data.Microsoft.SqlServer
{
    public class SqlServerDataSourceFactory : IRVDataSourceFactory
    {
        public RVDashboardDataSource DataSourceFromModel(BaseDataSource modelDataSource)
        {
            return new RVSqlServerDataSource(modelDataSource);
        }

        public RVDataSourceItem DataSourceItemFromModel(BaseDataSourceItem modelDataSourceItem, BaseDataSource modelDataSource, IRVResourceItem resourceItem)
        {
            return new RVSqlServerDataSourceItem(new RVSqlServerDataSource(modelDataSource), modelDataSourceItem);
        }
    }
}
