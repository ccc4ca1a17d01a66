using System;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    /// <summary>
    /// A request to get the metadata of a cloud file on the service
    /// </summary>
    public class ReportPlusCloudFileMetadataRequest : ReportPlusRequestBase
    {
        CPJSONObject _dataSource;
        CPJSONObject _cloudFile;

        public ReportPlusCloudFileMetadataRequest(
            string contextId, 
            CPJSONObject dataSource,
            CPJSONObject cloudFile,
            RequestSuccessBlock success, 
            RequestErrorBlock error) :
            base (contextId, "CloudFileMetadata", success, error)
        {
            _dataSource = dataSource;
            _cloudFile = cloudFile;
        }


        /// <summary>
        /// provides the action for the api call
        /// </summary>
        public override string ResolveAction()
        {
            return "dashboard/editor/datasource/cloudmetadata";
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
            json.SetJSONForKey("dataSource", _dataSource);
            json.SetJSONForKey("cloudFile", _cloudFile);

            return json.ConvertToString();
        }


        /// <summary>
        /// An "error" reply goes through the base handling; otherwise returns "value".
        /// </summary>
        protected override object ProcessJSONSuccessfulResponse(CPJSONObject response)
        {
            return response.ResolveObjectForKey("value");
        }
    }
}
