/*
 * Result of a credentials check: the JSON constructor copies verified, errorMessage and errorCode
 * from the reply, while the empty constructor leaves defaults.
 */
namespace Infragistics
{
    public class VerifyCredentialsResponse
    {

        public VerifyCredentialsResponse()
        {
        }

        public VerifyCredentialsResponse(CPJSONObject json) : base()
        {
            Verified = json.ResolveBoolForKey("verified");
            ErrorMessage = json.ResolveStringForKey("errorMessage");
            ErrorCode = json.ResolveIntegerForKey("errorCode");
        }

        public bool Verified { get; set; }
        public string ErrorMessage { get; set; }
        public int ErrorCode { get; set; }

    }
}
