using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// The Amazon Web Services S3 credentials.
    /// </summary>
    public class RVAmazonWebServicesCredentials : IRVDataSourceCredential
    {
        /// <summary>
        /// Gets the key.
        /// </summary>
        public string Key { get; internal set; }

        /// <summary>
        /// Gets the secret.
        /// </summary>
        public string Secret { get; internal set; }

        /// <summary>
        /// Gets the session token.
        /// </summary>
        public string SessionToken { get; internal set; }

        /// <summary>
        /// Initializes an instance of this class.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="secret">The secret.</param>
        public RVAmazonWebServicesCredentials(string key, string secret)
            : this(key, secret, null)
        {
        }

        /// <summary>
        /// Initializes an instance of this class.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="secret">The secret.</param>
        /// <param name="sessionToken">The session token.</param>
        public RVAmazonWebServicesCredentials(string key, string secret, string sessionToken)
        {
            // Values are stored as given; SessionToken is null when the two-argument constructor
            // is used.
            this.Key = key;
            this.Secret = secret;
            this.SessionToken = sessionToken;
        }
    }
}
