/*
 * Removes a server-stored account with an HTTP DELETE that carries the account as a JSON body. The
 * body uses the same keys as CredentialsSaveAccountRequest: accountId, accountName, domain,
 * userName, password and accountType.
 */
namespace Infragistics
{
    public class CredentialsDeleteAccountRequest : CredentialsRequestBase
    {
        private GenericAccountMetadata _accountMetadata;

        public CredentialsDeleteAccountRequest(string contextId, GenericAccountMetadata accountMetadata, RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "DeleteAccount", success, error)
        {
            // The metadata comes from ConvertToGenericAccount in
            // AccountManagerRemote.DeleteAccount, so AWS and two-legged accounts arrive already in
            // generic form.
            this._accountMetadata = accountMetadata;
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.DELETE;
        }

        public override string? ResolvePostContent()
        {
            var jsonObj = new CPJSONObject();
            jsonObj.SetValueForKey("accountId", this._accountMetadata.Id);
            jsonObj.SetValueForKey("accountName", this._accountMetadata.Name);
            jsonObj.SetValueForKey("domain", this._accountMetadata.Domain);
            jsonObj.SetValueForKey("userName", this._accountMetadata.Username);
            jsonObj.SetValueForKey("password", this._accountMetadata.Password);
            jsonObj.SetValueForKey("accountType", this._accountMetadata.AccountType);
            return jsonObj.ConvertToString();
        }
    }
}
