/*
 * Implements IDataSourceManagerClient by forwarding to IRevealBackend with null as the last
 * argument. AddDataSource's task yields the string the backend returns for the added data source.
 */
using Infragistics.Reveal;
using Reveal.Sdk;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Infragistics
{
    public class LocalDataSourceManagerClient : IDataSourceManagerClient
    {
        private readonly IRevealBackend revealBackend;

        public LocalDataSourceManagerClient(IRevealBackend revealBackend)
        {
            this.revealBackend = revealBackend;
        }

        public Task<IEnumerable<DataSourceInfo>> GetDataSourcesAvailableForSelection()
        {
            return revealBackend.GetDataSourcesAvailableForSelection(null);
        }

        public Task<string> AddDataSource(Infragistics.ReportPlus.DashboardModel.DataSource ds)
        {
            return revealBackend.AddDataSource(ds, null);
        }
    }
}
