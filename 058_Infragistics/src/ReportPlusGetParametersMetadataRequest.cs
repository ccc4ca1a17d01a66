/*
 * Fetches the parameters of a data source item by posting the data source and the item.
 */
namespace Infragistics
{
    public class ReportPlusGetParametersMetadataRequest : ReportPlusRequestBase
		{
			CPJSONObject _dataSource;
			CPJSONObject _metadataItem;


			public ReportPlusGetParametersMetadataRequest (string contextId, CPJSONObject dataSource, CPJSONObject metadataItem,
				RequestSuccessBlock success, RequestErrorBlock error) : base (contextId, "GetParametersMetadata", success, error)
			{
				_dataSource = dataSource;
				_metadataItem = metadataItem;
			}

			public override string ResolveAction ()
			{
				return "dashboard/editor/datasource/getparameters";
			}

			public override SessionHTTPMethod ResolveHTTPMethod ()
			{
				return SessionHTTPMethod.POST;
			}

			public override string ResolvePostContent ()
			{
				CPJSONObject json = new CPJSONObject ();
				// The same two keys are used by the children and parameter-values requests.
				json.SetJSONForKey ("dataSource", _dataSource);
                json.SetJSONForKey("dataSourceMetaDataItem", _metadataItem);
                return json.ConvertToString ();

			}


			public override object ProcessJSONResponse (CPJSONObject response)
			{
				// Returns the values list directly, with no error wrapper.
				return	response.ResolveListForKey("values");
			}
		}
}
