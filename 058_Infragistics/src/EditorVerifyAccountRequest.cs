/*
 * Builds a POST request that asks the server to check an account's credentials against a data
 * source. The constructor only stores its arguments. ResolvePostContent writes them into one JSON
 * body, and ProcessJSONResponse wraps the reply in a VerifyCredentialsResponse that callers read
 * to see whether verification passed.
 */
namespace Infragistics
{
    public class EditorVerifyAccountRequest : CredentialsRequestBase
    {
        private CPJSONObject _dataSource;
        private string _accountId;
        private string _accountUsername;
        private string _accountDomain;
        private string _accountPassword;
        private int _accountType;
        private CPJSONObject _account;

        public EditorVerifyAccountRequest(string contextId, CPJSONObject dataSourceJson, string accountId, int accountType, string accountDomain, string accountUsername, string accountPassword, CPJSONObject account,
                RequestSuccessBlock success, RequestErrorBlock error) :
                base(contextId, "EditorVerifyAccount", success, error)
        {
            _dataSource = dataSourceJson;
            _accountId = accountId;
            _accountType = accountType;
            _accountUsername = accountUsername;
            _accountPassword = accountPassword;
            _accountDomain = accountDomain;
            _account = account;
        }

        public override string ResolveAction()
        {
            return "dashboard/editor/verifycredentials";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

        /// <summary>
        /// Every key except account is always written, even when its value is null or empty, and
        /// accountType is written as the raw integer passed to the constructor.
        /// </summary>
        public override string ResolvePostContent()
        {
            CPJSONObject json = new CPJSONObject();
            json.SetJSONForKey("dataSource", _dataSource);
            json.SetValueForKey("accountId", _accountId);
            json.SetValueForKey("accountUsername", _accountUsername);
            json.SetValueForKey("accountDomain", _accountDomain);
            json.SetValueForKey("accountPassword", _accountPassword);
            json.SetValueForKey("accountType", _accountType);
            // The full account JSON is optional; when none is supplied, the body has no account
            // key at all instead of a null entry.
            if (_account != null)
            {
                json.SetJSONForKey("account", _account);
            }
            return json.ConvertToString();
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.JSON;
        }

        /// <summary>
        /// The whole reply is handed to VerifyCredentialsResponse, which reads verified,
        /// errorMessage and errorCode from it.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            return new VerifyCredentialsResponse(response);
        }
    }
}
