/*
 * Asks AWS STS who the current credentials belong to by building a form-encoded POST for the
 * GetCallerIdentity action through the given client. The XML reply is read into a dictionary
 * holding the user id and the account id, and that dictionary goes to the success block. The
 * request is only built, not executed, so callers must run it themselves; AccountId reads the
 * account back out of the dictionary.
 */
using System;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
    /**
     * Based on https://docs.aws.amazon.com/STS/latest/APIReference/API_GetCallerIdentity.html
     */

    public class STSClient
    {
        public STSClient(AmazonClient amazonClient)
        {
            this.amazonClient = amazonClient;
        }

        public Request GetCallerIdentity(ObjectBlock success, CloudErrorBlock errorHandler)
        {
            HttpsRequestBuilder builder = amazonClient.CreateRequestBuilder("sts");
            // The endpoint depends on the region, so the client's Region decides which STS host
            // receives the call.
            builder.SetURL("https://sts." + amazonClient.Region + ".amazonaws.com/");
            builder.SetHttpMethod(SessionHTTPMethod.Post);
            builder.SetResponseType(SessionResponseType.XML);
            builder.SetContentType("application/x-www-form-urlencoded");
            builder.SetBody("Action=GetCallerIdentity&Version=2011-06-15");
            builder.SetSuccessHandler(delegate (object o)
            {
                success(CallerIdentityResponse(o));
            });
            builder.SetErrorHandler(errorHandler);
            return builder.Build();
        }

        private static readonly string USER_ID = "UserId";
        private static readonly string ACCOUNT_ID = "AccountId";
        private readonly AmazonClient amazonClient;

        private static CPDictionary CallerIdentityResponse(object xmlResponse)
        {
            CPDictionary map = new CPDictionary();
            // Both values are read from children of the GetCallerIdentityResult element of the
            // reply.
            NativeXmlElementProxy elem = ((NativeXmlProxy)xmlResponse).FindFirstElementByName("GetCallerIdentityResult");
            // No basic types in the XML response, it looks like. Leave strings.
            map[USER_ID] = elem.FindFirstChildByName("UserId").GetElementText();
            // The XML child is named Account but is stored under the AccountId key, which is the
            // key AccountId below reads back.
            map[ACCOUNT_ID] = elem.FindFirstChildByName("Account").GetElementText();
            return map;
        }

        public static string AccountId(CPDictionary o)
        {
            // Expects a dictionary made by CallerIdentityResponse. The value is a string because
            // the parser stored the element text.
            return (string)o.Get(ACCOUNT_ID);
        }
    }
}
