/*
 * Builds a POST request to the account-assignment action, which links an account id to a data
 * source. Both values go in one JSON body, and the resourceId string from the JSON reply becomes
 * the request's result.
 */
namespace Infragistics
{
    public class CredentialsDataSourceAssociateRequest : CredentialsRequestBase
    {
        private string _accountId;
        private CPJSONObject _dataSource;

        public CredentialsDataSourceAssociateRequest(string contextId, CPJSONObject datasource, string accountId,
                RequestSuccessBlock success, RequestErrorBlock error) :
                base(contextId, "AssociateDataSourceAccount", success, error)
        {
            _dataSource = datasource;
            _accountId = accountId;
        }

        public override string ResolveAction()
        {
            return "dashboard/datasource/accountassignment";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.JSON;
        }

        /// <summary>
        /// The body has two keys: the data source JSON nested under dataSource, and the account id
        /// as a plain value under accountId.
        /// </summary>
        public override string ResolvePostContent()
        {
            CPJSONObject json = new CPJSONObject();
            json.SetJSONForKey("dataSource", _dataSource);
            json.SetValueForKey("accountId", _accountId);
            return json.ConvertToString();
        }

        /// <summary>
        /// A null reply yields null rather than an error; otherwise only the resourceId value is
        /// taken from the reply.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            if (response != null)
            {
                return response.ResolveStringForKey("resourceId");
            }
            return null;
        }
    }
}
