/*
 * Static helpers that link server requests to data-layer callbacks. VerifyConnection serializes a
 * data source and builds a request. Its reply is turned into either the success callback or a
 * converted error. DataLayerResultCommonBlock wraps a JSON callback so that replies with an error
 * object go to the error block instead.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RevealServerApiClient
    {
        public static Request VerifyConnection(string contextId, BaseDataSource datasource, ExecutionBlock success, DataLayerErrorBlock error)
        {
            // The data source must implement IDashboardModelObject, or the cast throws.
            var serializedResult = ((IDashboardModelObject)datasource).ToJson();

            return new VerifyConnectionByDataSourceRequest(
                contextId,
                new CPJSONObject(serializedResult),
                (RequestBase r, object o) =>
                {
                    // The reply object is cast to VerifyCredentialsResponse; Verified alone
                    // decides between success and error.
                    VerifyCredentialsResponse dataSourceTestConnectionResponse = (VerifyCredentialsResponse)o;
                    if( dataSourceTestConnectionResponse.Verified)
                    {
                        success();
                    }
                    else
                    {
                        // An unverified reply becomes a CloudError carrying the server's code and
                        // message, which is then converted like any transport error.
                        CloudError metadataSDKError = new CloudError();
                        metadataSDKError.ErrorCode = dataSourceTestConnectionResponse.ErrorCode;
                        metadataSDKError.ErrorMessage = dataSourceTestConnectionResponse.ErrorMessage;
                        error(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(metadataSDKError ));
                    }
                },
                (RequestBase r, CloudError e) => { error(MetadataProviderNativeClientRemote.CreateErrorFromCloudError (e)); });
        }


        /// <summary>
        /// With no error block, the continuation is returned unwrapped and sees every reply,
        /// including errors.
        /// </summary>
        public static CPJSONObjectBlock DataLayerResultCommonBlock(CPJSONObjectBlock continuation, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock)
        {
            if (errorBlock == null)
            {
                return continuation;
            }


            return new CPJSONObjectBlock((json) =>
            {
                // When an error object is present, only the error block runs and the continuation
                // is skipped.
                var error1 = JsonUtility.LoadObject((Dictionary<string, object>)json.JSONObject, "error");
                if (error1 != null)
                {
                    errorBlock(new ReportPlusError((Dictionary<string, object>)error1));
                    return;
                }

                continuation(json);
            });
        }
    }
}
