/*
 * Declares Task-based credential operations. GetOAuthAuthorizationUrl and CreateOAuthCredential
 * both take a provider key and a redirect URI, and the second also takes a final URL and returns a
 * string. Credentials can be saved, fetched by id, listed through a filter and associated with a
 * data source id.
 */
namespace Infragistics
{
    public interface ICredentialManagerClient
    {
        System.Threading.Tasks.Task<string> GetOAuthAuthorizationUrl(string providerKey, string redirectUri);
        System.Threading.Tasks.Task<string> CreateOAuthCredential(string providerKey, string finalUrl, string redirectUri);
        System.Threading.Tasks.Task AssociateCredential(string credentialId, string dataSourceId);
        System.Threading.Tasks.Task<System.Collections.Generic.List<Infragistics.Reveal.LabelIdentifierPair>> GetFilteredCredentials(Infragistics.Reveal.CredentialsFilter credentialsFilter);
        System.Threading.Tasks.Task<Infragistics.Reveal.LabelIdentifierPair> GetCredential(string credentialId);
        System.Threading.Tasks.Task<string> SaveCredential(global::Reveal.Sdk.Data.Credential credential);
    }
}
