/*
 * Asks the server to verify a data source for an account. It sends a PUT to the data-source
 * verification action, with a JSON body that holds the data source under dataSource and the
 * account id under accountId. The JSON response is wrapped in a VerifyDataSourceResponse, whose
 * Verified, ErrorCode and ErrorMessage are read by AccountManagerRemote.VerifyDataSource.
 */
namespace Infragistics
{
    public class VerifyDataSourceRequest : CredentialsRequestBase
    {
        private CPJSONObject _dataSource;
        private string _accountId;

        /// <summary>
        /// dataSourceJson is the data source's ToJson output already wrapped in a CPJSONObject by
        /// the caller.
        /// </summary>
        public VerifyDataSourceRequest(string contextId,CPJSONObject dataSourceJson, string accountId, RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "VerifyDataSource", success, error)
        {
            _dataSource = dataSourceJson;
            _accountId = accountId;
        }

        public override string? ResolveAction()
        {
            return "dashboard/editor/datasource/verifydatasource";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.PUT;
        }

        public override string? ResolvePostContent()
        {
            var jsonObj = new CPJSONObject();
            jsonObj.SetJSONForKey("dataSource", this._dataSource);
            jsonObj.SetValueForKey("accountId", this._accountId);

            return jsonObj.ConvertToString();
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.JSON;
        }

        /// <summary>
        /// A null response is still wrapped in a VerifyDataSourceResponse rather than raised as an
        /// error here.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject? response) {
            return new VerifyDataSourceResponse(response);
        }

    }
}
