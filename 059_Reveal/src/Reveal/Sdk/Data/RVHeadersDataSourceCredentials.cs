using System.Collections.Generic;

using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.XmlaConnector;
using Infragistics.ReportPlus.SharePointDataConnector;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// Headers data source credentials which can be used to access Data in Dashboard using the Header Authentication connection method. To provide Header authentication you need to pass the Header Name and Value.
    /// </summary>
    public class RVHeadersDataSourceCredentials : IRVDataSourceCredential
    {
        /// <summary>
        /// Key-value pairs of headers and their values.
        /// </summary>
        public Dictionary<string, string> Headers { get; private set; }

        /// <summary>
        /// Initialize an instance of <see cref="RVHeadersDataSourceCredentials"/>.
        /// </summary>
        public RVHeadersDataSourceCredentials() : this(new Dictionary<string, string>())
        {
        }

        /// <summary>
        /// Initializes an instance of <see cref="RVHeadersDataSourceCredentials"/>.
        /// </summary>
        /// <param name="headers">Headers to be added as credentials for the data source.</param>
        public RVHeadersDataSourceCredentials(Dictionary<string, string> headers)
        {
            // The dictionary reference is stored, not copied, so later changes by the caller show
            // up here; a null argument makes AddHeader throw.
            Headers = headers;
        }
        /// <summary>
        /// Initializes an instance of <see cref="RVHeadersDataSourceCredentials"/>.
        /// </summary>
        /// <param name="singleHeaderName">Name of the header to be added as credentials.</param>
        /// <param name="singleHeaderValue">Value of the header to be added as credentials.</param>
        public RVHeadersDataSourceCredentials(string singleHeaderName, string singleHeaderValue) : this()
        {
            // If either argument is null, the call does nothing and the credential ends up with no
            // headers.
            this.AddHeader(singleHeaderName, singleHeaderValue);
        }

        /// <summary>
        /// Adds a header to the headers collection.
        /// </summary>
        /// <param name="name">Name of the header.</param>
        /// <param name="value">Value of the header.</param>
        public void AddHeader(string name, string value)
        {
            // Pairs with a null name or value are dropped silently; an existing name is
            // overwritten, not duplicated.
            if (name != null && value != null)
            {
                this.Headers[name] = value;
            }
        }
    }
}
