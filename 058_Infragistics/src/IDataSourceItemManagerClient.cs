/*
 * Asynchronously returns the data source items offered for selection, as DataSourceItemInfo
 * values.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public interface IDataSourceItemManagerClient
    {
        System.Threading.Tasks.Task<IEnumerable<Infragistics.Reveal.DataSourceItemInfo>> GetDataSourceItemsAvailableForSelection();
    }
}
