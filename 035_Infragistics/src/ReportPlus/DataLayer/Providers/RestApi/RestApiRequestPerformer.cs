/*
 * Sends one page of a REST API request over HTTP. PerformApiRequest uses POST when the execution
 * has a body and GET otherwise. It builds the request from the current page URL, credentials,
 * headers and token state, and streams the JSON response into the execution's flattener. It then
 * executes the request and registers a cancel action on the given handle; ExecuteRequest and
 * CancelRequest are virtual hooks for subclasses.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    public class RestApiRequestPerformer
    {
        public RestApiRequestPerformer()
        {
        }

        public virtual void PerformApiRequest(
            RestApiExecution raex, TokenState tokenState, ObjectBlock handler, CloudErrorBlock errorHandler, TaskHandle th)
        {
            SessionHTTPMethod verb = raex.BodyString == null ? SessionHTTPMethod.GET : SessionHTTPMethod.POST;

            Request request = HttpRequestBuilder.Create(raex.BuildUrlContext.Configuration.OAuthProvider, tokenState)
                .SetURL(raex.CurrentPageUrl)
                .SetHttpMethod(verb)
                .SetBasicAuthCredentials(raex.BuildUrlContext.Credentials, raex.BuildUrlContext.Configuration.PreemptiveAuthentication)
                .AddHeaders(raex.BuildUrlContext.Configuration.ServiceHeaders)
                .SetBody(raex.BodyString)
                .ExpectJSONAndStreamParse(raex.JsonFlattener)
                .SetSuccessHandler(handler)
                .SetErrorHandler(errorHandler)
                .SetRetainRequest(true)
                .Build();

            ExecuteRequest(request, raex);
            // The cancel action is added to th, so cancelling th (or a handle containing it) calls
            // CancelRequest on this in-flight request.
            th.AddInternalTask(new TaskHandle(
                delegate ()
                {
                    CancelRequest(request, raex);
                }
            ));
        }


        protected virtual void ExecuteRequest(Request r, RestApiExecution raex)
        {
            r.Execute();
        }

        protected virtual void CancelRequest(Request r, RestApiExecution raex)
        {
            r.Cancel();
        }
    }
}
