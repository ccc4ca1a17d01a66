/*
 * One entry of the SSO list, pairing a VisualUserId with a NetworkLogin.
 */
namespace BMScommon.SingleSignOn
{
    public class SSOMapping
    {
        public string VisualUserId { get; set; }
        public string NetworkLogin { get; set; }
    }
}
