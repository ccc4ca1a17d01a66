/*
 * Gets authentication info for a data source through the shared provider helper. It passes the
 * info on to the caller's handler only when it suits OData: no info at all, user credentials, or a
 * token.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Impl;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    public class ODataAuthenticationHandler
    {
        public static TaskHandle RunWithAuthenticationInfo(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, DataLayerAuthenticatedSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            return ProvidersHelper.RunWithAuthenticationInfo(context, requestContext, ds, false, delegate (AuthenticationInfo authenticationInfo)
            {
                // A null value passes through, so the handler must cope with anonymous access. Any
                // other type reports an error and returns an empty task handle instead of calling
                // the handler.
                if (authenticationInfo != null && !(authenticationInfo is AuthenticationCredentials) && !(authenticationInfo is AuthenticationToken))
                {
                    errorHandler(new ReportPlusError("Invalid credentials type for OData provider"));
                    return new TaskHandle();
                }
                return handler(authenticationInfo);
            }, errorHandler);
        }
    }
}
