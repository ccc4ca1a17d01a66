/*
 * Both members take a data source paired with a credentials id. One fetches extra metadata items
 * for a parameter, and the other verifies the connection.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public interface IDataSourceEditionSupportClient
    {
        System.Threading.Tasks.Task<List<MetadataItem>> GetAdditionalMetadata(BaseDataSource ds, string credentialsId, string parameter);
        System.Threading.Tasks.Task VerifyConnection(BaseDataSource ds, string credentialsId);
    }
}
