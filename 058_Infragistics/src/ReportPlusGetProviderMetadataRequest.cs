/*
 * Fetches the metadata of a provider, named by its id, and returns a single entry.
 */
using System.Collections.Generic;
namespace Infragistics
{
    public class ReportPlusGetProviderMetadataRequest : ReportPlusRequestBase
		{

			string _providerId;

			public ReportPlusGetProviderMetadataRequest (string contextId, string providerId, 
				RequestSuccessBlock success, RequestErrorBlock error) : base (contextId, "GetParametersMetadata", success, error)
			{
				_providerId = providerId;
			}

			public override string ResolveAction ()
			{
				return "dashboard/editor/datasource/metadataprovider";
			}

			public override SessionHTTPMethod ResolveHTTPMethod ()
			{
				return SessionHTTPMethod.POST;
			}

			public override string ResolvePostContent ()
			{
				CPJSONObject json = new CPJSONObject ();
				// The id is sent under the providerName key.
				json.SetValueForKey ("providerName", _providerId);
				return json.ConvertToString ();

			}


            /// <summary>
            /// Returns the first element of values. It returns null when the key is missing or the
            /// list is empty, and ignores any further elements.
            /// </summary>
            public override object ProcessJSONResponse(CPJSONObject response)
            {
                List<object> result = response.ResolveListForKey("values");
                if (result != null && result.Count > 0)
                {
                    return result[0];
                }
                return null;
            }
		}
}
