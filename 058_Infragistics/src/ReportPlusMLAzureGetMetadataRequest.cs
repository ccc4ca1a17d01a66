/*
 * Posts a service URL as "swaggerUrl" to dashboard/ml/azure/servicemetadata. The reply becomes
 * either an AzureServiceMetadata built from the "metadata" object or a ReportPlusError built from
 * the "error" object. The response is requested as a string holding JSON. Both outcomes are
 * returned from ProcessJSONResponse rather than passed to the error callback, so callers must
 * check the type of the returned object.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.ML;
namespace Infragistics
{
    public class ReportPlusMLAzureGetMetadataRequest : ReportPlusRequestBase
    {
        /// <summary>
        /// Sent unchanged as the only key of the body.
        /// </summary>
        string _serviceURL;

        public ReportPlusMLAzureGetMetadataRequest(string contextId, string serviceURL, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, "RPAzureMLGetMetadata", success, error)
        {
            _serviceURL = serviceURL;
        }


        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.Post;
        }


        public override string ResolveAction()
        {
            return "dashboard/ml/azure/servicemetadata";
        }


        public override string ResolvePostContent()
        {
            var json = new CPJSONObject();
            json.SetValueForKey("swaggerUrl", _serviceURL);

            return json.ConvertToString();
        }


        /// <summary>
        /// For native implementer to override and inform the requested response type
        /// </summary>
        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.String; //JSON string is returned from API in a string value
        }


        public override object ProcessJSONResponse(CPJSONObject response)
        {
            // A null reply returns null. An "error" key takes precedence over "metadata".
            if (response != null)
            {
                CPJSONObject err = response.ContainsKey("error") ? response.ResolveJSONForKey("error") : null;
                if (err != null)
                {
                    int errorCode = err.JSONObject.LoadInt("errorCode");
                    // additionalInfo is included only when present, and errorCode is cast directly
                    // to ReportPlusErrorCode.
                    if (err.JSONObject.ContainsKey("additionalInfo"))
                        return new ReportPlusError((ReportPlusErrorCode)errorCode, err.JSONObject.LoadString("errorMessage"), null, (Dictionary<string, object>)err.JSONObject.LoadObject("additionalInfo"));
                    return new ReportPlusError((ReportPlusErrorCode)errorCode, err.JSONObject.LoadString("errorMessage"));
                }
                else
                {
                    return new AzureServiceMetadata(response.ResolveJSONForKey("metadata").JSONObject);
                }
            }
            return null;
        }
    }
}
