using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Provider token-based data source credentials.
    /// </summary>
    public class RVBearerTokenDataSourceCredential : IRVDataSourceCredential
    {
        /// <summary>
        /// Gets the user's id.
        /// </summary>
        public string UserId { get; internal set; }

        /// <summary>
        /// Gets the user's token.
        /// </summary>
        public string Token { get; internal set; }

        /// <summary>
        /// Initializes an instance of this class.
        /// </summary>
        /// <param name="token">The user's token.</param>
        /// <param name="userId">The user's id.</param>
        public RVBearerTokenDataSourceCredential(string token, string userId)
        {
            // Both values are stored as given, with no validation.
            this.Token = token;
            this.UserId = userId;
        }
    }
}
