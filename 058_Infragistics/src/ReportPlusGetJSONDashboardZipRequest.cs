/*
 * Downloads a dashboard model by id with GET and returns the reply as a raw string.
 */
namespace Infragistics
{
    public class ReportPlusGetJSONDashboardZipRequest : ReportPlusRequestBase
    {
        string _dashboardId;

        public ReportPlusGetJSONDashboardZipRequest(string contextId, string dashboardId,
            RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "GetDashboardZip", success, error)
        {
            _dashboardId = dashboardId;
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.GET;
        }

        public override string ResolveAction()
        {
            // The path is the dashboard id followed by a fixed 0 segment; the id is inserted as
            // given.
            return "Dashboard/model/" + _dashboardId + "/0";
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.STRING;
        }

        /// <summary>
        /// The string reply is passed on unchanged.
        /// </summary>
        public override object ProcessStringResponse(string response)
        {
            return response;
        }
    }
}
