/*
 * Asks the server for extra metadata about a data source item. The JSON body carries the data
 * source, an identifier and account fields. The reply is parsed by the base class's
 * ParseReportPlusResponse. Callbacks and the request name are handled by ReportPlusRequestBase.
 */
namespace Infragistics
{
    public class ReportPlusGetAdditionalMetadataRequest : ReportPlusRequestBase
    {
        CPJSONObject _dataSource;
        string _accountId;
        string _accountUsername;
        string _accountDomain;
        string _accountPassword;
        string _identifier;
        int _accountType;
        CPJSONObject _account;
        /// <summary>
        /// Stores every argument unchanged for ResolvePostContent; nothing is checked here.
        /// </summary>
        public ReportPlusGetAdditionalMetadataRequest(string contextId, CPJSONObject dataSourceJson, string identifier, string accountId, string accountDomain, string accountUsername,
            string accountPassword, int accountType, CPJSONObject account,
            RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "GetAdditionalMetadata", success, error)
        {
            _dataSource = dataSourceJson;
            _identifier = identifier;
            _accountId = accountId;
            _accountUsername = accountUsername;
            _accountPassword = accountPassword;
            _accountDomain = accountDomain;
            _accountType = accountType;
            _account = account;
        }

        public override string ResolveAction()
        {
            return "dashboard/editor/datasource/getadditionalmetadata";
        }

        public override SessionHTTPMethod ResolveHTTPMethod ()
		{
			return SessionHTTPMethod.POST;
		}


		public override object ProcessJSONResponse (CPJSONObject response)
		{
			return ParseReportPlusResponse (response);
		}

		/// <summary>
		/// Each scalar field is written even when it is null. The account object is added only when
		/// it is present.
		/// </summary>
		public override string ResolvePostContent ()
		{
            CPJSONObject json = new CPJSONObject();
            json.SetJSONForKey("dataSource", _dataSource);
            json.SetValueForKey("identifier", _identifier);
            json.SetValueForKey("accountId", _accountId);
            json.SetValueForKey("accountUsername", _accountUsername);
            json.SetValueForKey("accountDomain", _accountDomain);
            json.SetValueForKey("accountPassword", _accountPassword);
            json.SetValueForKey("accountType", _accountType);
            if (_account != null)
            {
                json.SetJSONForKey("account", _account);
            }
            return json.ConvertToString();

        }

		/// <summary>
		/// Makes the base class hand the reply to ProcessJSONResponse as parsed JSON.
		/// </summary>
		public override SessionResponseType ResolveResponseType()
		{
			return SessionResponseType.JSON;
		}
	}
}
