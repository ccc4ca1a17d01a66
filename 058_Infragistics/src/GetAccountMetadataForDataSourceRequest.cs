/*
 * Builds a POST request that asks the server which stored account belongs to a data source. It
 * sends the data source JSON and turns the reply into a GenericAccountMetadata, or null when the
 * server names no account.
 */
namespace Infragistics
{
    public class GetAccountMetadataForDataSourceRequest : CredentialsRequestBase
    {
        private CPJSONObject _dataSource;

        public GetAccountMetadataForDataSourceRequest(string contextId, CPJSONObject dataSourceJson,
                RequestSuccessBlock success, RequestErrorBlock error) :
                base(contextId, "GetAccountMetadataForDataSource", success, error)
        {
            _dataSource = dataSourceJson;
        }

        public override string ResolveAction()
        {
            return "dashboard/editor/accountmetadata";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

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

        /// <summary>
        /// A reply without accountId means no linked account and yields null. Otherwise
        /// accountName, userName and domain are read from the same reply into the metadata, and its
        /// Password stays unset.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            string accountId = response.ResolveStringForKey("accountId");
            if (accountId == null)
            {
                return null;
            }

            return new GenericAccountMetadata(accountId,
                    response.ResolveStringForKey("accountName"),
                    response.ResolveStringForKey("userName"),
                    response.ResolveStringForKey("domain"));
        }
    }
}
