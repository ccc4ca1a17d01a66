/*
 * Holds an OAuth account's settings (token, client credentials, endpoint URLs, scope, resource,
 * extra parameters and redirect URI) and converts them to and from a ProviderGenericOAuth
 * connector. Stored JSON is loaded by first building a connector from it, then copying the
 * connector's fields into a new metadata object that also keeps the JSON. The reverse conversion
 * builds a fresh connector whose token state points back to this account. Stored account ids carry
 * a fixed prefix, which static helpers add, test and strip.
 */
using Infragistics.Collections;
using Infragistics.Reveal.Controller;
using Infragistics.Reveal.DataLayer;
using Infragistics.Reveal.Framework;
using Infragistics.Reveal.Framework.Checkpoints;
using Infragistics.Reveal.Sdk;
using Infragistics.Reveal.Sdk.Extensions;
using Infragistics.Reveal.Sdk.General;
using Infragistics.Reveal.WebContainerComponents;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Windows;

namespace Infragistics
{
    public class OAuthAccountMetadata : AccountMetadata
    {
        public OAuthAccountMetadata(string id,
            string name)
            : base(id, name)
        {

        }

        public OAuthAccountMetadata(string id, string name, Token token) 
            : base(id, name)
        {
            this.Token = token;
        }

        /// <summary>
        /// A null provider leaves every OAuth setting null. The token is copied only when the
        /// provider has token state.
        /// </summary>
        public OAuthAccountMetadata(string id,
            string name,
            ProviderGenericOAuth provider)
            : base(id, name)
        {
            if (provider != null)
            {
                if (provider.TokenState != null)
                {
                    this.Token = provider.TokenState.Token;
                }

                this.ClientId = provider.ClientId;
                this.ClientSecret = provider.ClientSecret;
                this.AuthenticateUrl = provider.AuthenticateUrl;
                this.TokenUrl = provider.TokenUrl;
                this.LogoutUrl = provider.LogoutUrl;
                this.Scope = provider.Scope;
                this.Resource = provider.Resource;
                this.AdditionalParameters = provider.AdditionalParameters;
                this.RedirectUri = provider.RedirectUri;
            }
        }

        /// <summary>
        /// This is fixed to OAuth for every instance, whichever constructor built it.
        /// </summary>
        public override AccountType AccountType
        {
            get
            {
                return AccountType.OAuth;
            }
        }

        public override string GetAccountDescription()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OAuth);
        }

        public Token Token { get; set; }
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
        public string AuthenticateUrl { get; set; }
        public string TokenUrl { get; set; }
        public string LogoutUrl { get; set; }
        public string Scope { get; set; }
        public string Resource { get; set; }
        public string AdditionalParameters { get; set; }
        public string RedirectUri { get; set; }

        /// <summary>
        /// This marks stored OAuth account ids. Its length of 12 characters decides how much is cut
        /// off when a display name is recovered.
        /// </summary>
        private static readonly string RPlusOAuthAccountPrefix = "rplus_oauth:";

        /// <summary>
        /// Each call creates a new identifier, so two calls give connectors with the same account
        /// settings but different identifiers.
        /// </summary>
        public ProviderGenericOAuth ToProviderGenericOAuth(string contextId)
        {
            // The token state carries this account's id and the caller's context, which links the
            // connector's token back to the account.
            var ps = new ProviderGenericOAuth(new GenericOAuthTokenState()
            {
                Token = this.Token,
                RelatedAccountId = this.Id,
                ContextId = contextId
            });

            ps.Identifier = CPStringUtility.GenerateUniquieID();
            ps.AccountId = this.Id;
            ps.AccountName = this.Name;
            ps.ClientId = this.ClientId;
            ps.ClientSecret = this.ClientSecret;
            ps.AuthenticateUrl = this.AuthenticateUrl;
            ps.TokenUrl = this.TokenUrl;
            ps.LogoutUrl = this.LogoutUrl;
            ps.Scope = this.Scope;
            ps.Resource = this.Resource;
            ps.AdditionalParameters = this.AdditionalParameters;
            ps.RedirectUri = this.RedirectUri;

            return ps;
        }

        public static OAuthAccountMetadata FromProviderGenericOAuthJson(string contextId, Dictionary<string, object> json)
        {
            var jsonObject = new CPJSONObject(json);

            return FromProviderGenericOAuthJsonObject(contextId, jsonObject);
        }

        public static OAuthAccountMetadata FromProviderGenericOAuthJsonObject(string contextId, CPJSONObject jsonObject)
        {
            var connector = new ProviderGenericOAuth(contextId, jsonObject);

            var storedAccountId = connector.AccountId;
            // This strips by length only: it drops the first 12 characters whatever they are. For
            // example, "rplus_oauth:Sales" gives the name "Sales", while the full prefixed string
            // stays the account id.
            var name = NativeStringUtility.Substring(storedAccountId, OAuthAccountMetadata.RPlusOAuthAccountPrefix.Length, storedAccountId.Length - OAuthAccountMetadata.RPlusOAuthAccountPrefix.Length);

            // The source JSON object is kept on the new metadata alongside the copied settings.
            return new OAuthAccountMetadata(storedAccountId, name, connector)
            {
                Json = jsonObject
            };
        }

        /// <summary>
        /// This is the inverse of RemoveOAuthPrefix, for example "Sales" becomes
        /// "rplus_oauth:Sales".
        /// </summary>
        public static string ApplyOAuthPrefix(string name)
        {
            return OAuthAccountMetadata.RPlusOAuthAccountPrefix + name;
        }

        public static bool HasOAuthPrefix(string name)
        {
            return NativeStringUtility.StartsWith(name, OAuthAccountMetadata.RPlusOAuthAccountPrefix);
        }

        /// <summary>
        /// Like the JSON loader, this cuts by prefix length without checking. Callers can test with
        /// HasOAuthPrefix first so that a name without the prefix is not shortened.
        /// </summary>
        public static string RemoveOAuthPrefix(string name)
        {
            var prefix = OAuthAccountMetadata.RPlusOAuthAccountPrefix;
            return NativeStringUtility.Substring(name, prefix.Length, name.Length - prefix.Length);
        }
    }
}
