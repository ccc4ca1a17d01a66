using System;

using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Represents the user credentials required to open a data source.
    /// </summary>
    public class RVUsernamePasswordDataSourceCredential : IRVDataSourceCredential
    {
        /// <summary>
        /// Initializes an instance of <see cref="RVUsernamePasswordDataSourceCredential"/>.
        /// </summary>
        [Obsolete("Use the RVIntegratedAuthenticationCredential class instead.")]
        public RVUsernamePasswordDataSourceCredential() { }

        /// <summary>
        /// Initializes an instance of <see cref="RVUsernamePasswordDataSourceCredential"/>.
        /// </summary>
        /// <param name="userName">The username for the data source credential.</param>
        /// <param name="password">The password for the data source credential.</param>
        public RVUsernamePasswordDataSourceCredential(string userName, string password)
            : this(userName, password, null)
        {
        }
        /// <summary>
        /// Initializes an instance of <see cref="RVUsernamePasswordDataSourceCredential"/>.
        /// </summary>
        /// <param name="userName">The username for the data source credential.</param>
        /// <param name="password">The password for the data source credential.</param>
        /// <param name="domain">The domain for the data source credential.</param>
        public RVUsernamePasswordDataSourceCredential(string userName, string password, string domain)
        {
            // Values are stored as given; null is not rejected.
            this.UserName = userName;
            this.Password = password;
            // Domain is null when the two-argument constructor is used.
            this.Domain = domain;
        }

        /// <summary>
        /// The username for the data source credential.
        /// </summary>
        public string UserName { get; internal set; }

        /// <summary>
        /// The password for the data source credential.
        /// </summary>
        public string Password { get; internal set; }

        /// <summary>
        /// The domain for the data source credential.
        /// </summary>
        public string Domain { get; internal set; }
    }
}
