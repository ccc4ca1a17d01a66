/*
 * Asks the server which dashboard elements depend on an item that is about to be deleted. The body
 * comes from a DeletionDependenciesRequest model, and the reply is read into a
 * DeletionDependenciesResponse, of which only the dependency list is returned.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System.Collections.Generic;

namespace Infragistics
{
    public class ReportPlusGetDeletionDependenciesRequest : ReportPlusRequestBase
    {
        DeletionDependenciesRequest request;
        public ReportPlusGetDeletionDependenciesRequest(string contextId, Widget widget, string itemToDel, DashboardElementType itemTyp
            , RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "GetDeletionDependencies", success, error)
        {
            // The widget, item name and element type are packed once, at construction.
            request = new DeletionDependenciesRequest(widget, itemToDel, itemTyp);
        }

        public override string ResolveAction()
        {
            return "dashboard/editor/getdeletiondependencies";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }

        public override object ProcessJSONResponse(CPJSONObject response)
        {
            // Casts the raw JSON to a string-keyed dictionary; any other shape throws
            // InvalidCastException.
            DeletionDependenciesResponse responseObj = new DeletionDependenciesResponse( (Dictionary<string, object> ) response.JSONObject);
            return responseObj.dependenciesList;
        }

        public override string ResolvePostContent()
        {
            // The model's ToJson result is cast to a dictionary before it is serialized, so it
            // must produce one.
            return NativeJSONUtility.Serialize((Dictionary<string, object>)request.ToJson());
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.JSON;
        }
    }
}
