/*
 * API request that posts a data source and a data source item as JSON to the resource-date action
 * and turns the reply into a ReportPlusResponse. Both models are converted to JSON objects in the
 * constructor, and ResolvePostContent wraps them in the request body.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics
{
    public class ReportPlusGetCachedResourceDateRequest : InfragisticsAPIRequestBase
    {
        CPJSONObject _dataSource;
        CPJSONObject _dataSourceItem;

        public ReportPlusGetCachedResourceDateRequest(string contextId, BaseDataSource dataSource, BaseDataSourceItem dataSourceItem,
            RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "GetCachedResourceDate", success, error)
        {
            _dataSource = new CPJSONObject((Dictionary<string, object>)dataSource.ToJson());
            _dataSourceItem = new CPJSONObject((Dictionary<string, object>)dataSourceItem.ToJson());
        }

        public override string ResolveAction()
        {
            return "dashboard/datasource/getresourcedate";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.Post;
        }

        /// <summary>
        /// The body is one object whose "dataSource" and "dataSourceItem" keys hold the serialized
        /// models.
        /// </summary>
        public override string ResolvePostContent()
        {
            var request = new CPJSONObject();
            request.SetJSONForKey("dataSource", _dataSource);
            request.SetJSONForKey("dataSourceItem", _dataSourceItem);
            return request.ConvertToString();
        }

        /// <summary>
        /// An "error" key takes precedence: its "errorMessage" becomes a CloudError. Otherwise, a
        /// "date" key makes the whole response dictionary the result. A reply with neither key
        /// returns a response on which this method sets nothing.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            ReportPlusResponse result = new ReportPlusResponse();
            if (response.ContainsKey("error"))
            {
                CPJSONObject error = CPJSONObject.CreateFromJSONObject(response.ResolveObjectForKey("error"));
                result.Error = new CloudError(error.ResolveStringForKey("errorMessage"), null);
            }
            else if (response.ContainsKey("date"))
            {
                result.Result = (Dictionary<string, object>)response.JSONObject;
            }
            return result;
        }
    }
}
