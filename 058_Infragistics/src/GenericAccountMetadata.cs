/*
 * Account metadata for username-and-domain accounts, built either from explicit values or from
 * JSON with userName and domain keys. Its account type is always USERNAME, and neither constructor
 * sets Password.
 */
namespace Infragistics
{

    public class GenericAccountMetadata : AccountMetadata
    {
        public GenericAccountMetadata(string id, string name, string username, string domain) :
                base(id, name)
        {
            Username = username;
            Domain = domain;
        }

        public GenericAccountMetadata(CPJSONObject json) :
                base(json)
        {
            Username = json.ResolveStringForKey("userName");
            Domain = json.ResolveStringForKey("domain");
        }

        public override AccountType AccountType
        {
            get
            {
                return AccountType.USERNAME;
            }
        }

        public string Username { get; set; }
        public string Domain { get; set; }
        public string Password { get; set; }

        public override string GetAccountDescription()
        {
            if (Domain != null && !Domain.Equals(""))
            {
                return Domain + "\\" + Username;
            }
            return Username;
        }

    }
}
