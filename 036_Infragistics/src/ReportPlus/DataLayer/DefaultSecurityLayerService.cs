/*
 * Answers data-layer security queries through a Reveal credentials manager: credentials are looked
 * up by data source id and delivered through callbacks, and the user id comes from the request's
 * user context.
 */
using System;
using System.Threading.Tasks;

namespace Infragistics.ReportPlus.DataLayer {
    public class DefaultSecurityLayerService : ISecurityLayerService {
        private readonly Infragistics.Reveal.ICredentialsManager credentialsManager;

        public DefaultSecurityLayerService(Infragistics.Reveal.ICredentialsManager credentialsManager) {
            this.credentialsManager = credentialsManager;
        }

        public void GetAuthenticationInfo(IDataLayerContext context, IDataLayerRequestContext dlRequestContext, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, DataLayerAuthenticationInfoSuccessBlock handler, DataLayerErrorBlock errorHandler) {
            var requestContext = GetRequestContext(dlRequestContext);
            // The lookup is asynchronous, so this method returns before either callback runs; a
            // successful result goes to handler, with null when no credential came back, a faulted
            // task goes to errorHandler, and a cancelled task reaches neither.
            credentialsManager.GetCredentialsForDataSourceId(dataSource.Id, requestContext).ContinueWith((Task<global::Reveal.Sdk.Data.Credential> task) => {
                if (task.Status == TaskStatus.RanToCompletion) {
                    global::Reveal.Sdk.Data.Credential credential = task.Result;
                    AuthenticationInfo authenticationInfo = null;
                    if (credential != null) {
                        authenticationInfo = AuthenticationInfo.FromCredentials(credential);
                    }

                    handler.Invoke(authenticationInfo);
                } else if (task.IsFaulted) {
                    errorHandler.Invoke(ReportPlusError.CreateError(task.Exception));
                }
            });
        }

        private static global::Reveal.Sdk.IRequestContext GetRequestContext(IDataLayerRequestContext requestContext) {
            // Yields null when the user context is not a UserContext or its UserData is not a
            // Reveal IRequestContext, and that null is passed on to the credentials lookup.
            return (requestContext.UserContext as UserContext)?.UserData as global::Reveal.Sdk.IRequestContext;
        }

        public string GetUserId(IDataLayerContext context, IDataLayerRequestContext requestContext) {
            // Null when the request carries no UserContext.
            return (requestContext.UserContext as UserContext)?.UserId;
        }
    }
}
