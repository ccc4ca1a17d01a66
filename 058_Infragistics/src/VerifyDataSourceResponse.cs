/*
 * Subtype of VerifyCredentialsResponse that adds nothing and only forwards both constructors.
 */
namespace Infragistics
{
    public class VerifyDataSourceResponse : VerifyCredentialsResponse
    {

        public VerifyDataSourceResponse() : base()
        {
        }

        public VerifyDataSourceResponse(CPJSONObject json) : base(json)
        {
        }
    }
}
