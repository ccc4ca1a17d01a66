/*
 * Lists the server-stored accounts with a GET to the base action followed by "accounts", and
 * parses the JSON reply into GenericAccountMetadata records.
 */
namespace Infragistics
{
    public class CredentialsGetAccountsRequest : CredentialsRequestBase
    {
        public CredentialsGetAccountsRequest(string contextId, RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "GetAccounts", success, error)
        {
        }

        public override string ResolveAction()
        {
            return base.ResolveAction() + "accounts";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.GET;
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.JSON;
        }

        /// <summary>
        /// Each element of the "results" array becomes one GenericAccountMetadata. A null response
        /// yields an empty list rather than null, so AccountManagerRemote.GetAccounts can loop over
        /// it without a check.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject? response)
        {
            var responseList = new CPList();

            if (response != null)
            {
                var results = response.ResolveListForKey("results");
                for (var i = 0; i < results.Count; i++)
                {
                    responseList.Add(new GenericAccountMetadata(CPJSONObject.CreateFromJSONObject(results[i])));
                }
            }
            return responseList;
        }
    }
}
