/*
 * Fetches the allowed values of one parameter of a data source item. It posts the data source, the
 * item and the parameter name.
 */
namespace Infragistics
{
    public class ReportPlusGetParameterValuesRequest : ReportPlusRequestBase
		{
			CPJSONObject _dataSource;
			CPJSONObject _metadataItem;
			string _paramName;

			public ReportPlusGetParameterValuesRequest (string contextId, CPJSONObject dataSource, CPJSONObject metadataItem,string paramName,
				RequestSuccessBlock success, RequestErrorBlock error) : base (contextId, "GetParameterValuesMetadata", success, error)
			{
				_dataSource = dataSource;
				_metadataItem = metadataItem;
                _paramName = paramName;
			}

			public override string ResolveAction ()
			{
				return "dashboard/editor/datasource/parametervalues";
			}

			public override SessionHTTPMethod ResolveHTTPMethod ()
			{
				return SessionHTTPMethod.POST;
			}

			/// <summary>
			/// The item goes under dataSourceMetaDataItem and the parameter name under paramName.
			/// </summary>
			public override string ResolvePostContent ()
			{
				CPJSONObject json = new CPJSONObject ();
				json.SetJSONForKey ("dataSource", _dataSource);
                json.SetJSONForKey("dataSourceMetaDataItem", _metadataItem);
                json.SetValueForKey("paramName", _paramName);

                return json.ConvertToString ();

			}


			public override object ProcessJSONResponse (CPJSONObject response)
			{
				// Returns only the values list. There is no ReportPlusResponse wrapper, and the
				// reply is not checked for an error key here.
				return	response.ResolveListForKey("values");
			}
		}
}
