/*
 * GET request that downloads a resource as raw data from a given path and returns the received
 * array unchanged. The static GetResourceUrl expands a resource placeholder token in a format
 * string into a resource address. It uses the absolute API base when embedded and a root-relative
 * path otherwise.
 */
using Reveal.Sdk;

namespace Infragistics
{
    public class ReportPlusGetResourceRequest : InfragisticsAPIRequestBase
    {
        const string RESOURCE_URL_TOKEN = "[RP-RESOURCE-URL]";
        const string RESOURCE_URL = "Dashboard/resource";

        string _resourceUrl;

        public ReportPlusGetResourceRequest(string contextId, string resourceUrl,
            RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "ReportPlusGetResourceRequest", success, error)
        {
            _resourceUrl = resourceUrl;
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.Get;
        }

        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.Data;
        }

        /// <summary>
        /// Drops a leading "/" and stores the shortened path back into _resourceUrl.
        /// </summary>
        public override string ResolveAction()
        {
            
            if (_resourceUrl.StartsWith("/"))
            {
                _resourceUrl = CPStringUtility.Substring(_resourceUrl, 1, _resourceUrl.Length - 1); 
            }

            return _resourceUrl;
        }

        public override object ProcessDataResponse(System.Array response)
        {
            return response;
        }

        /// <summary>
        /// Data URIs are returned untouched. Otherwise every "//" is collapsed to "/" first, and
        /// then the token is replaced; for example, "[RP-RESOURCE-URL]/x" becomes
        /// "/Dashboard/resource/x" when not embedded.
        /// </summary>
        public static string GetResourceUrl(string formatString)
        {
            if (NativeStringUtility.StartsWith(formatString, "data:"))
            {
                return formatString;
            }

            string exportResourceUrl = NativeStringUtility.Replace(formatString, "//", "/");
            if (SdkUtility.IsEmbedded())
            {
                exportResourceUrl = NativeStringUtility.Replace(exportResourceUrl, RESOURCE_URL_TOKEN, BaseInfragisticsAPIURL + RESOURCE_URL);
            }
            else
            {
                exportResourceUrl = NativeStringUtility.Replace(exportResourceUrl, RESOURCE_URL_TOKEN, "/" + RESOURCE_URL);
            }

            return exportResourceUrl;
        }

    }
}
