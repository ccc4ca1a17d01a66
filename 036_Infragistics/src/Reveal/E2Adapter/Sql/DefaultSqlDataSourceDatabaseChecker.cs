/*
 * Treats a data source as naming a database exactly when its properties hold a non-null value
 * under the engine's database property name.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.Reveal.E2Adapter.Sql
{
    public class DefaultSqlDataSourceDatabaseChecker : ISqlDataSourceDatabaseChecker
    {
        public bool isDatabase(BaseDataSource dataSource)
        {
            return dataSource.Properties.GetObjectValue(EngineConstants.DatabasePropertyName) != null;
        }
    }
}
