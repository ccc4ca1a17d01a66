/*
 * Fetches the list of functions that expressions may use from the expression endpoint by POST.
 */
namespace Infragistics
{
    public class ReportPlusGetExpressionFunctionsRequest : ReportPlusRequestBase
    {
        public ReportPlusGetExpressionFunctionsRequest(string contextId, RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "GetExpressionFunctions", success, error)
        {
        }

        public override string ResolveAction()
        {
            return "dashboard/editor/expression/getfunctions";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

        /// <summary>
        /// Wraps the reply in a ReportPlusResponse. An error key fills Error from
        /// error.errorMessage; otherwise Result takes the functions list. The two are never set
        /// together.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            ReportPlusResponse responseObject = new ReportPlusResponse();
            if (response.ContainsKey("error"))
            {
                CPJSONObject error = CPJSONObject.CreateFromJSONObject(response.ResolveObjectForKey("error"));
                responseObject.Error = new CloudError(error.ResolveStringForKey("errorMessage"));
            }
            else
            {
                responseObject.Result = response.ResolveListForKey("functions");
            }
            return responseObject;
        }
    }

}
