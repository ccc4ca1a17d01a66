/*
 * Turns stored Azure SQL models back into SDK objects: a data source model becomes an
 * RVAzureSqlDataSource, and an item model is wrapped with a fresh data source built from its
 * parent model.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Reveal.Sdk.Data.Microsoft.SqlServer
{
    public class AzureSqlDataSourceFactory : IRVDataSourceFactory
    {
        public RVDashboardDataSource DataSourceFromModel(BaseDataSource modelDataSource)
        {
            return new RVAzureSqlDataSource(modelDataSource);
        }

        public RVDataSourceItem DataSourceItemFromModel(BaseDataSourceItem modelDataSourceItem, BaseDataSource modelDataSource, IRVResourceItem resourceItem)
        {
            return new RVAzureSqlDataSourceItem(new RVAzureSqlDataSource(modelDataSource), modelDataSourceItem);
        }
    }
}
