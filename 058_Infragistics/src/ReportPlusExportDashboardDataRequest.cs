/*
 * Posts a dashboard export to Dashboard/exportData and returns the reply as a raw array. The JSON
 * body is serialized once, in the constructor. If serialization fails, the failure is captured as
 * a CloudError and Execute reports it through the error callback instead of sending the request.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    //=========================================
    /// export the dashboard service request
    public class ReportPlusExportDashboardDataRequest : ReportPlusRequestBase
    {
        string postContent;
        /// <summary>
        /// Set only by the serialization failure callback, and stays null when the body was built.
        /// </summary>
        CloudError cloudError;

        public ReportPlusExportDashboardDataRequest(string contextId, RPExportDashboardObject dashboardData, RequestSuccessBlock success, RequestErrorBlock error) :
            base(contextId, "ExportDashboardData", success, error)
        {
            var dataObject = new Dictionary<string, object>();

            dataObject["dashboardData"] = dashboardData.ToJson();

            postContent = NativeDataLayerUtility.SerializeToJson(dataObject, false,
                (e) =>
                {
                    cloudError = new CloudError(e.ErrorMessage, e.NativeError);
                });
        }


        public override string ResolveAction()
        {
            return "Dashboard/exportData";
        }


        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.Post;
        }


        public override void Execute()
        {
            // A null body means serialization failed, so the request is not sent. With no error
            // block attached, nothing is reported.
            if (postContent != null)
            {
                base.Execute();
            }
            else if (ErrorBlock != null)
            {
                this.Error(cloudError);
            }
        }

        public override String ResolvePostContent()
        {
            return postContent;
        }


        /// <summary>
        /// The reply is requested as data, and ProcessDataResponse returns that array unchanged.
        /// </summary>
        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.Data;
        }


        public override object ProcessDataResponse(Array response)
        {
            return response;
        }
    }
}
