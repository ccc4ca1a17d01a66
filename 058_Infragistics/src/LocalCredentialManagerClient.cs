/*
 * Implements ICredentialManagerClient by forwarding each call to the matching IRevealBackend
 * method and returning its task unchanged. Every method except GetOAuthAuthorizationUrl passes
 * null as the last backend argument. GetCredential is the lookup the OAuth flow makes through
 * ICredentialManagerClient after authentication returns a credentials id.
 */
using Infragistics.Reveal;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Infragistics
{
    public class LocalCredentialManagerClient : ICredentialManagerClient
    {
        private readonly IRevealBackend revealBackend;

        public LocalCredentialManagerClient(IRevealBackend revealBackend)
        {
            this.revealBackend = revealBackend;
        }

        public Task AssociateCredential(string credentialsId, string dataSourceId)
        {
            return revealBackend.AssociateCredentials(credentialsId, dataSourceId, null);
        }

        /// <summary>
        /// The returned task yields the saved credential's id as produced by SaveOAuthCredentials.
        /// </summary>
        public Task<string> CreateOAuthCredential(string providerKey, string finalUrl, string redirectUri)
        {
            return revealBackend.SaveOAuthCredentials(providerKey, finalUrl, redirectUri, null);
        }

        public Task<string> GetOAuthAuthorizationUrl(string providerKey, string redirectUri)
        {
            return revealBackend.GetOAuthAuthorizationUrl(providerKey, redirectUri);
        }

        public Task<List<LabelIdentifierPair>> GetFilteredCredentials(CredentialsFilter credentialsFilter)
        {
            return revealBackend.QueryCredentials(credentialsFilter, null);
        }

        public Task<LabelIdentifierPair> GetCredential(string credentialsId)
        {
            return revealBackend.GetCredentialsInfo(credentialsId, null);
        }

        public Task<string> SaveCredential(global::Reveal.Sdk.Data.Credential credentials)
        {
            return revealBackend.SaveCredentials(credentials, null);
        }
    }
}
