/*
 * Saves an account on the server with a POST whose JSON body carries the generic account fields,
 * and reports back the id the server assigned.
 */
namespace Infragistics
{
    public class CredentialsSaveAccountRequest : CredentialsRequestBase
    {
        private GenericAccountMetadata _accountMetadata;

        public CredentialsSaveAccountRequest(string contextId, GenericAccountMetadata accountMetadata, RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "SaveAccount", success, error)
        {
            _accountMetadata = accountMetadata;
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

        public override string? ResolvePostContent()
        {
            var jsonObj = new CPJSONObject();
            jsonObj.SetValueForKey("accountId", _accountMetadata.Id);
            jsonObj.SetValueForKey("accountName", _accountMetadata.Name);
            jsonObj.SetValueForKey("domain", _accountMetadata.Domain);
            jsonObj.SetValueForKey("userName", _accountMetadata.Username);
            jsonObj.SetValueForKey("password", _accountMetadata.Password);
            jsonObj.SetValueForKey("accountType", _accountMetadata.AccountType);
            return jsonObj.ConvertToString();
        }

        /// <summary>
        /// Prefers the accountId from the response. When the response is null, or its accountId is
        /// null or empty, the id that was sent is returned instead. AccountManagerRemote.AddAccount
        /// writes whichever value is returned into account.Id.
        /// </summary>
        public override object? ProcessJSONResponse(CPJSONObject? response)
        {
            var accountId = response?.ResolveStringForKey("accountId");
            if(CPStringUtility.IsNullOrEmpty(accountId))
            {
                return _accountMetadata.Id;
            }
            return accountId;
        }
    }
}
