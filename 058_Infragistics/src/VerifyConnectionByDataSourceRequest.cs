/*
 * Builds a POST request that asks the server to check the credentials already attached to a data
 * source. It sends only the data source JSON and wraps the reply in a VerifyCredentialsResponse.
 */
namespace Infragistics
{
    public class VerifyConnectionByDataSourceRequest : CredentialsRequestBase
    {
        private CPJSONObject _dataSource;

        public VerifyConnectionByDataSourceRequest(string contextId, CPJSONObject dataSourceJson,
                RequestSuccessBlock success, RequestErrorBlock error) :
                base(contextId, "VerifyConnectionByDataSource", success, error)
        {
            _dataSource = dataSourceJson;
        }

        public override string ResolveAction()
        {
            return "dashboard/editor/datasource/verifycredentials";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

        /// <summary>
        /// No account fields are sent, unlike the editor account check; the body holds only the
        /// dataSource key.
        /// </summary>
        public override string ResolvePostContent()
        {
            CPJSONObject json = new CPJSONObject();
            json.SetJSONForKey("dataSource", _dataSource);
            return json.ConvertToString();
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.JSON;
        }

        public override object ProcessJSONResponse(CPJSONObject response)
        {
            return new VerifyCredentialsResponse(response);
        }
    }
}
