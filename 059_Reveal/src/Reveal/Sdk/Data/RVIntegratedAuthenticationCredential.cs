using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Provides data source credentials using the current Windows account.
    /// </summary>
	public class RVIntegratedAuthenticationCredential : IRVDataSourceCredential
    {
        /// <summary>
        /// Initialize an instance of this class.
        /// </summary>
        public RVIntegratedAuthenticationCredential() { }
    }
}
