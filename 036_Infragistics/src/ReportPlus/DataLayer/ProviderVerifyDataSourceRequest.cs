/*
 * Defines a data-source verification request with no members of its own; both constructors pass
 * their arguments unchanged to the base connection request.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public class ProviderVerifyDataSourceRequest : ProviderVerifyConnectionRequest
    {
        public ProviderVerifyDataSourceRequest(BaseDataSource ds, AuthenticationInfo authInfo)
            : base(ds, authInfo)
        {

        }

        /// <summary>
        /// Leaves all reading of the JSON dictionary's keys to the base constructor.
        /// </summary>
        public ProviderVerifyDataSourceRequest(System.Collections.Generic.Dictionary<string, object> json)
            : base(json)
        {

        }
    }
}
