/*
 * An OAuth request whose action is the Path property and whose parameters are the Parameters
 * dictionary, created empty; the parsed JSON response is returned unchanged.
 */
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.JSON
{
	public abstract class JSONRequestBase : OAuthRequestBase
	{
		public string Path { get; set; }
		public CPDictionary Parameters { get; set; }

		public JSONRequestBase(string key, TokenState token, RequestSuccessBlock success, RequestErrorBlock error) : base(key, token, success, error)
		{
			Parameters = new CPDictionary();
		}

		public override string ResolveAction()
		{
			return Path;
		}

		public override CPDictionary ResolveParams()
		{
			return Parameters;
		}

		public override object ProcessJSONResponse(CPJSONObject response)
		{
			return response;
		}
	}
}
