/*
 * Implements IDataSourceEditionSupportClient by forwarding both calls to IRevealBackend with the
 * same data source and credentials id, adding null as the last argument and returning the backend
 * task.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Infragistics
{
    public class LocalDataSourceEditionSupportClient : IDataSourceEditionSupportClient
    {
        private readonly IRevealBackend revealBackend;

        public LocalDataSourceEditionSupportClient(IRevealBackend revealBackend)
        {
            this.revealBackend = revealBackend;
        }

        public Task<List<MetadataItem>> GetAdditionalMetadata(BaseDataSource ds, string credentialsId, string parameter)
        {
            return revealBackend.GetAdditionalMetadata(ds, credentialsId, parameter, null);
        }

        public Task VerifyConnection(BaseDataSource ds, string credentialsId)
        {
            return revealBackend.VerifyConnection(ds, credentialsId, null);
        }
    }
}
