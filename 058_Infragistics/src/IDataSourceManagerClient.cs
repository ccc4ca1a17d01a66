/*
 * Through Tasks it adds a DataSource and returns a string, and it lists the data sources offered
 * for selection as DataSourceInfo values.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public interface IDataSourceManagerClient
    {
        System.Threading.Tasks.Task<string> AddDataSource(DataSource ds);
        System.Threading.Tasks.Task<IEnumerable<Infragistics.Reveal.DataSourceInfo>> GetDataSourcesAvailableForSelection();
    }
}
