/*
 * Requests the child metadata items under one item of a data source. It posts the data source, the
 * parent item and a forceRefresh flag, and parses the reply with the base class's
 * ParseReportPlusResponse.
 */
namespace Infragistics
{
    public class ReportPlusGetChildrenMetadataRequest : ReportPlusRequestBase
		{
			CPJSONObject _dataSource;
			CPJSONObject _metadataItem;
			bool _forceRefresh;

			public ReportPlusGetChildrenMetadataRequest (string contextId, CPJSONObject dataSource, CPJSONObject metadataItem, bool forceRefresh,
				RequestSuccessBlock success, RequestErrorBlock error) : base (contextId, "GetChildrenMetadata", success, error)
			{
				_dataSource = dataSource;
				_metadataItem = metadataItem;
				_forceRefresh =forceRefresh;
			}

			public override string ResolveAction ()
			{
				return "dashboard/editor/datasource/getchildren";
			}

			public override SessionHTTPMethod ResolveHTTPMethod ()
			{
				return SessionHTTPMethod.POST;
			}

			/// <summary>
			/// The parent item goes under the dataSourceMetaDataItem key. forceRefresh is sent as
			/// given.
			/// </summary>
			public override string ResolvePostContent ()
			{
				CPJSONObject json = new CPJSONObject ();
				json.SetJSONForKey ("dataSource", _dataSource);
				json.SetJSONForKey ("dataSourceMetaDataItem", _metadataItem);
                json.SetValueForKey("forceRefresh", _forceRefresh);
				return json.ConvertToString ();

			}


			/// <summary>
			/// Parsing, including any error, is left to the shared base parser.
			/// </summary>
			public override object ProcessJSONResponse (CPJSONObject response)
			{
			return	ParseReportPlusResponse (response);
			}
		}
}
