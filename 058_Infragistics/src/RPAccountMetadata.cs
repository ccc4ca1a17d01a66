/*
 * Defines three account kinds derived from AccountMetadata: a fixed anonymous account, an AWS key
 * account and a two-legged OAuth client account. Each one reports its AccountType and a display
 * description. The AWS and OAuth kinds can be built either from values or from a JSON object.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// Metadata class representing an Anonymous account. 
    /// </summary>
    public class EmptyAccountMetadata : AccountMetadata
    {
        /// <summary>
        /// The account id.
        /// </summary>
        public static readonly String AccountId = "_NO_ACCOUNT_";

        /// <summary>
        /// Initializes a new instance of the <see cref="Infragistics.EmptyAccountMetadata"/> class.
        /// </summary>
        public EmptyAccountMetadata() : base(AccountId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AuthenticationNotNeededCopy))
        {
        }

        /// <summary>
        /// Gets the account type.
        /// </summary>
        /// <value>The account type.</value>
        public override AccountType AccountType
        {
            get { return AccountType.ACCOUNT_TYPE_EMPTY; }
        }

        /// <summary>
        /// Gets the account description.
        /// </summary>
        /// <returns>The account description.</returns>
        public override String GetAccountDescription()
        {
            // The description uses the localized anonymous-login text, while the name set in the
            // constructor comes from a different localized key.
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoginAnon);
        }
    }

    /// <summary>
    /// RPAccountMetadata for AWS account
    /// </summary>
    public class AwsAccountMetadata : AccountMetadata
    {
        public static readonly String RPlusAwsAccountPrefix = "rplus_aws:";

        public string AccessKey { get; set; }
        public string SecretKey { get; set; }

        public string SessionToken { get; set; }

        public AwsAccountMetadata(string id, string name, string accessKey, string sessionToken) : base(id, name)
        {
            this.AccessKey = accessKey;
            this.SessionToken = sessionToken;
        }

        /// <summary>
        /// As with the value constructor, SecretKey is not set here; only accessKey and
        /// sessionToken are read from the JSON.
        /// </summary>
        public AwsAccountMetadata(CPJSONObject json) : base(json)
        {
            this.AccessKey = json.ResolveStringForKey("accessKey");
            this.SessionToken = json.ResolveStringForKey("sessionToken");
        }

        public override AccountType AccountType => AccountType.ACCOUNT_TYPE_AWS;

        public override string GetAccountDescription()
        {
            // Shows six asterisks, plus the last five characters of AccessKey when it is longer
            // than five, and prefixes the session token and a backslash when a token is set. For
            // example, AccessKey ABCDEFGH with token T gives T\******DEFGH, and a five-character
            // key gives just ******.
            string maskedSecretKey = "******";
            if (AccessKey.Length > 5)
            {
                maskedSecretKey += NativeStringUtility.Substring(AccessKey, AccessKey.Length - 5, 5);
            }

            if (!CPStringUtility.IsNullOrEmpty(this.SessionToken))
            {
                return this.SessionToken + "\\" + maskedSecretKey;
            }
            return maskedSecretKey;
        }
    }

    /// <summary>
    /// RPAccountMetadata for OAuth 2-Legged
    /// </summary>
    public class TwoLeggedOAuthAccountMetadata : AccountMetadata
    {
        public static readonly String TwoLeggedAccountPrefix = "rplus_2l_oauth:";

        public TwoLeggedOAuthAccountMetadata(string id, string name, string clientId) : base(id, name)
        {
            this.ClientId = clientId;
        }

        public TwoLeggedOAuthAccountMetadata(CPJSONObject json) : base(json)
        {
            // Only clientId is read from the JSON; ClientSecret is left unset.
            this.ClientId = json.ResolveStringForKey("clientId");
        }

        public override AccountType AccountType => AccountType.ACCOUNT_TYPE_2L_OAUTH;

        public string ClientId { get; set; }

        public string ClientSecret { get; set; }

        public override string GetAccountDescription()
        {
            // The client id on its own serves as the description.
            return ClientId;
        }
    }
}
