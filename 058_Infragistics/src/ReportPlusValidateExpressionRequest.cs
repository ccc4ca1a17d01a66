/*
 * Sends an expression to the server for validation and reports only whether an error came back.
 */
namespace Infragistics
{
    public class ReportPlusValidateExpressionRequest : ReportPlusRequestBase
    {
        string _expression;
        public ReportPlusValidateExpressionRequest(string contextId, string expression, RequestSuccessBlock success,
            RequestErrorBlock error) : base(contextId, "ValidateExpression", success, error)
        {
            _expression = expression;
        }

        public override string ResolveAction()
        {
            return "dashboard/editor/expression/validate";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

        public override string ResolvePostContent()
        {
            CPJSONObject json = new CPJSONObject();
            json.SetValueForKey("expression", _expression);
            return json.ConvertToString();
        }

        /// <summary>
        /// Success shows as a response whose Error is not set. This method never assigns Result.
        /// The message comes from error.errorMessage.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            ReportPlusResponse responseObject = new ReportPlusResponse();
            // Any error key counts as a failure, whatever its contents.
            if( response.ContainsKey("error"))
            {
                CPJSONObject error = CPJSONObject.CreateFromJSONObject(response.ResolveObjectForKey("error"));
                responseObject.Error = new CloudError(error.ResolveStringForKey("errorMessage"));
            }
            return responseObject;
        }
    }
}
