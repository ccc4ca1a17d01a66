/*
 * Gives each cloud storage provider one way to get a file manager for a data source. The token
 * state is fetched asynchronously under the stored provider id, and the subclass factory then
 * builds a CloudFileManager from it, which is passed to the success handler.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
    public abstract class BaseCloudFileManagerProvider
    {
        private string providerId;

        public String ProviderId { get { return providerId; } }

        public BaseCloudFileManagerProvider(string providerId)
        {
            this.providerId = providerId;
        }

        protected abstract CloudFileManager CreateCloudFileManagerProvider(string contextId, TokenState tokenState);

        public virtual void GetCloudFileManager(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds
            , DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            WebBasedProvidersUtility.GetTokenState(context, requestContext, ds, this.providerId,
                (Object tokenStateObject) =>
                {
                    // The subclass factory runs inside the token callback and gets the request's
                    // application context id along with the resolved token state.
                    handler(CreateCloudFileManagerProvider(requestContext.ApplicationContextId, (TokenState)tokenStateObject));
                },
                errorHandler);
        }
    }
}
