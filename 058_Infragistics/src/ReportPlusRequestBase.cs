/*
 * Base for ReportPlus service requests: it supplies a default action and checks each JSON reply
 * for an "error" key before passing it on. When the key is present, it calls Error with a
 * CloudError built from "errorMessage" and returns null. Otherwise it hands the reply to
 * ProcessJSONSuccessfulResponse, which subclasses override and which by default defers to
 * InfragisticsAPIRequestBase.
 */
using System;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    public abstract class ReportPlusRequestBase : InfragisticsAPIRequestBase
    {
        public ReportPlusRequestBase(string contextId, string key, RequestSuccessBlock success, RequestErrorBlock error):
            base(contextId, key, success, error)
        {

        }


        public override string ResolveAction()
        {
            return "RevealFile/";
        }


        protected ReportPlusResponse ParseReportPlusResponse (CPJSONObject response)
        {
            return ReportPlusRequestBase.ParseReportPlusResponseUtility (response);
        }
        
        
        
        /// <summary>
        /// Builds a ReportPlusResponse whose Result is the "values" list. Its Error is set only
        /// when an "error" key exists, although the error object is resolved before the key is
        /// checked.
        /// </summary>
        public static ReportPlusResponse ParseReportPlusResponseUtility (CPJSONObject response)
        {
            CPJSONObject error = response.ResolveJSONForKey("error");
            CPList values = response.ResolveListForKey("values");
            CloudError cloudError = null;
            if (response.ContainsKey("error"))
            {
                cloudError = new CloudError(error.ResolveStringForKey("errorMessage"));
            }
            
            return new ReportPlusResponse()
            {
                Error = cloudError,
                Result = values
            };
        }
        
        
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            if (response.ContainsKey("error"))
            {
                CPJSONObject error = CPJSONObject.CreateFromJSONObject(response.ResolveObjectForKey("error"));
                this.Error(new CloudError(error.ResolveStringForKey("errorMessage")));
                return null;
            }
            return ProcessJSONSuccessfulResponse(response);
        }


        protected virtual object ProcessJSONSuccessfulResponse(CPJSONObject response)
        {
            return base.ProcessJSONResponse(response);
        }
    }


    /// <summary>
    /// Pairs an optional CloudError with the reply's "values" list.
    /// </summary>
    public class ReportPlusResponse
    {
        public CloudError Error { get; set; }
        public Object Result { get; set; }
    }
}
