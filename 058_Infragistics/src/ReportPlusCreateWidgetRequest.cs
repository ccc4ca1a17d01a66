using System;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    /// <summary>
    /// A request to create a widget on the service
    /// with data sources list
    /// </summary>
    public class ReportPlusCreateWidgetRequest : ReportPlusRequestBase
    {
        CPList _dataSources;
        CPJSONObject _dataSourceItem;
        CPJSONObject _dataSpec;
        int _expiration;

        public ReportPlusCreateWidgetRequest(
            string contextId, 
            CPList dataSources,
            CPJSONObject dataSourceItem,
            CPJSONObject dataSpecJson,
            int expiration,
            RequestSuccessBlock success, 
            RequestErrorBlock error) :
            base (contextId, "CreateWidget", success, error)
        {
            _dataSources = dataSources;
            _dataSourceItem = dataSourceItem;
            _dataSpec = dataSpecJson;
            _expiration = expiration;
        }


        /// <summary>
        /// provides the action for the api call
        /// </summary>
        public override string ResolveAction()
        {
            return "dashboard/editor/datasource/createwidget";
        }

        /// <summary>
        /// resolve to use a POST verb
        /// </summary>
        public override SessionHTTPMethod ResolveHTTPMethod ()
        {
            return SessionHTTPMethod.Post;
        }


        /// <summary>
        /// provides the post call content
        /// </summary>
        public override String ResolvePostContent()
        {
            CPJSONObject json = new CPJSONObject();
            // Data sources go in as a list value, while the item and spec go in as nested JSON
            // objects.
            json.SetValueForKey("dataSources", _dataSources);
            json.SetJSONForKey("dataSourceItem", _dataSourceItem);
            json.SetJSONForKey("dataSpec", _dataSpec);
            // The expiration value is passed through as given; this class applies no unit or range
            // to it.
            json.SetValueForKey("expiration", _expiration);

            return json.ConvertToString();
        }


        protected override object ProcessJSONSuccessfulResponse(CPJSONObject response)
        {
            // Only the "value" part of the reply goes back to the caller.
            return response.ResolveObjectForKey("value");
        }
    }
}
