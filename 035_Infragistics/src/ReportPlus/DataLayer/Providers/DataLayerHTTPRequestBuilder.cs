/*
 * Adapts the shared HTTP request builder for data layer providers. Any cloud error is turned into
 * a report error tied to the given data source id. It can also run the request and return a task
 * handle that cancels it.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
    public class DataLayerHttpRequestBuilder : HttpRequestBuilder
    {
        public DataLayerHttpRequestBuilder(string dsId, DataLayerErrorBlock errorHandler) : this(null, null, dsId, errorHandler)
        {
        }

        public DataLayerHttpRequestBuilder(OAuthProvider oAuthProvider, TokenState tokenState, string dsId, DataLayerErrorBlock errorHandler) : base(oAuthProvider, tokenState)
        {
            SetErrorHandler(delegate (CloudError ce)
            {
                WebBasedProvidersUtility.HandleError(ce, dsId, errorHandler, null);
            });
        }

        public TaskHandle TaskHandleBuildAndExecute()
        {
            // The request starts running here, before the handle exists. The handle only closes
            // over that running request, so cancelling it calls Cancel on it.
            Request req = BuildAndExecute();
            return new TaskHandle( () =>
                {
                    req.Cancel();
                } 
            );
        }
    }
}
