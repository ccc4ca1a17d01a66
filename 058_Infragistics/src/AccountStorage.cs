/*
 * Translates between AccountMetadata subtypes and stored AuthenticationInfo credentials. OAuth
 * accounts go to OAuthAccountStorage. Generic, AWS and two-legged OAuth accounts go to
 * CredentialStorage, with Name and Id both set to a kind-specific prefix plus the account name.
 * GetAll rebuilds metadata by testing those name prefixes, so the prefix written by Add is what
 * later identifies an entry's kind. Outside production each prefix gets an environment tag, so an
 * entry saved under one configuration key is not matched under a key that begins differently.
 */
namespace Infragistics
{
    using AuthenticationAws = Infragistics.ReportPlus.DataLayer.AuthenticationAws;
    using AuthenticationCredentials = Infragistics.ReportPlus.DataLayer.AuthenticationCredentials;
    using AuthenticationInfo = Infragistics.ReportPlus.DataLayer.AuthenticationInfo;
    using AuthenticationToken = Infragistics.ReportPlus.DataLayer.AuthenticationToken;
    using AuthenticationTwoLeggedOAuth = Infragistics.ReportPlus.DataLayer.AuthenticationTwoLeggedOAuth;
    using ReportPlusError = Infragistics.ReportPlus.DataLayer.ReportPlusError;
  #region InnerTypes
  public class AccountStorage
  {
    /// <summary>
    /// Marks generic username and password accounts; it is always passed through ResolvePrefix
    /// before use.
    /// </summary>
    private static readonly string RPlusAccountPrefix = "rplus:";

    private CredentialStorage _credentialStorage;

    private OAuthAccountStorage _oauthStorage;

    private string _contextId;

    public AccountStorage(string contextId)
    {
      _contextId = contextId;
      _credentialStorage = new CredentialStorage();
      _oauthStorage = new OAuthAccountStorage();
    }
    
    public static bool IsOauthAccount(string id)
    {
      return OAuthAccountMetadata.HasOAuthPrefix(id);
    }

    /// <summary>
    /// The Id is derived from the account name and written back onto the metadata before saving, so
    /// callers can read it afterwards, and the same name maps to the same id. Storage failures
    /// become a ReportPlusError with a fixed message.
    /// </summary>
    public void Add(AccountMetadata account, ExecutionBlock success, ObjectBlock error)
    {
      if (account is OAuthAccountMetadata)
      {
        account.Id = OAuthAccountMetadata.ApplyOAuthPrefix(account.Name);
        ProviderGenericOAuth provider = ((OAuthAccountMetadata)account).ToProviderGenericOAuth(this._contextId);
        _oauthStorage.SaveOAuthProvider(_contextId, provider, success,
          () => { error(new ReportPlusError("Credentials couldn't be saved.")); });
      }
      else if (account is AwsAccountMetadata)
      {
        account.Id = ApplyPrefix(account.Name, AwsAccountMetadata.RPlusAwsAccountPrefix);
        AwsAccountMetadata aws = (AwsAccountMetadata)account;
        AuthenticationInfo credential = new AuthenticationAws(aws.AccessKey, aws.SecretKey, aws.SessionToken);
        // Name and Id both hold the prefixed id; GetAll and the metadata builders read them back.
        credential.SetProperty("Name", aws.Id);
        credential.SetProperty("Id", aws.Id);
        _credentialStorage.Add(credential, success, () => { error(new ReportPlusError("Credentials couldn't be saved.")); });
      }
      else if (account is TwoLeggedOAuthAccountMetadata)
      {
        account.Id = ApplyPrefix(account.Name, TwoLeggedOAuthAccountMetadata.TwoLeggedAccountPrefix);
        TwoLeggedOAuthAccountMetadata twoLegged = (TwoLeggedOAuthAccountMetadata)account;
        AuthenticationInfo credential = new AuthenticationTwoLeggedOAuth(twoLegged.ClientId, twoLegged.ClientSecret);
        credential.SetProperty("Name", twoLegged.Id);
        credential.SetProperty("Id", twoLegged.Id);
        _credentialStorage.Add(credential, success, () => { error(new ReportPlusError("Credentials couldn't be saved.")); });
      }
      else
      {
        account.Id = ApplyPrefix(account.Name, RPlusAccountPrefix);
        GenericAccountMetadata creds = (GenericAccountMetadata)account;
        AuthenticationInfo credential = new AuthenticationCredentials(creds.Username, creds.Password, creds.Domain);
        credential.SetProperty("Name", creds.Id);
        credential.SetProperty("Id", creds.Id);
        _credentialStorage.Add(credential, success, () => { error(new ReportPlusError("Credentials couldn't be saved.")); });
      }
    }

    /// <summary>
    /// The OAuth prefix on the id picks the store to remove from.
    /// </summary>
    public void Remove(string id, ExecutionBlock success, ExecutionBlock error)
    {
      if (IsOauthAccount(id))
      {
        _oauthStorage.RemoveOAuthProvider(_contextId, id, success, error);
      }
      else
      {
        _credentialStorage.Remove(id, success, error);
      }
    }

    /// <summary>
    /// An OAuth id with no saved provider yields null.
    /// </summary>
    public AuthenticationInfo Get(string id)
    {
      if (IsOauthAccount(id))
      {
        ProviderGenericOAuth provider = _oauthStorage.GetOAuthProvider(_contextId, id);
        if (provider != null)
        {
          return AuthenticationToken.FromOAuthProvider(provider);
        }
        return null;
      }
      return _credentialStorage.Get(id);
    }

    /// <summary>
    /// Entries whose Name matches none of the three prefixes are skipped. The checks run in the
    /// order generic, AWS, two-legged, and the first match decides the type. OAuth accounts are
    /// appended after all credential-based ones.
    /// </summary>
    public CPList GetAll()
    {
      CPList entries = _credentialStorage.GetAll();
      CPList toReturn = new CPList();
      for (int i = 0; i < entries.Count; i++)
      {
        AuthenticationInfo entry = (AuthenticationInfo)entries[i];
        if (MatchesGenericAccount(entry))
        {
          GenericAccountMetadata accountCredential = CreateGenericAccountMetadata((AuthenticationCredentials)entry);
          toReturn.Add(accountCredential);
        }
        else if (MatchesAwsAccount(entry))
        {
          AwsAccountMetadata accountCredential = CreateAwsAccountMetadata((AuthenticationAws)entry);
          toReturn.Add(accountCredential);
        }
        else if (MatchesTwoLeggedOauthAccount(entry))
        {
          TwoLeggedOAuthAccountMetadata accountCredential = CreateTwoLeggedOAuthAccountMetadata((AuthenticationTwoLeggedOAuth)entry);
          toReturn.Add(accountCredential);
        }
      }
      toReturn.AddRange(_oauthStorage.GetAllOAuthAccountMetadata(_contextId));
      return toReturn;
    }

    private bool MatchesGenericAccount(AuthenticationInfo authInfo)
    {
      return MatchesPrefix(authInfo.GetProperty("Name"), RPlusAccountPrefix);
    }

    private bool MatchesAwsAccount(AuthenticationInfo authInfo)
    {
      return MatchesAwsAccountName(authInfo.GetProperty("Name"));
    }

    public static bool MatchesAwsAccountName(string name)
    {
      return MatchesPrefix(name, AwsAccountMetadata.RPlusAwsAccountPrefix);
    }

    private bool MatchesTwoLeggedOauthAccount(AuthenticationInfo authInfo)
    {
      return MatchesTwoLeggedOauthAccountName(authInfo.GetProperty("Name"));
    }

    public static bool MatchesTwoLeggedOauthAccountName(string name)
    {
      return MatchesPrefix(name, TwoLeggedOAuthAccountMetadata.TwoLeggedAccountPrefix);
    }

    /// <summary>
    /// For tokens, the name is the id without its OAuth prefix. Types not handled here return null.
    /// </summary>
    public AccountMetadata CreateAccountMetadata(AuthenticationInfo authInfo)
    {
      if (authInfo is AuthenticationCredentials)
      {
        return CreateGenericAccountMetadata((AuthenticationCredentials)authInfo);
      }
      else if (authInfo is AuthenticationAws)
      {
        return CreateAwsAccountMetadata((AuthenticationAws)authInfo);
      }
      else if (authInfo is AuthenticationTwoLeggedOAuth)
      {
        return CreateTwoLeggedOAuthAccountMetadata((AuthenticationTwoLeggedOAuth)authInfo);
      }
      else if (authInfo is AuthenticationToken)
      {
        AuthenticationToken authToken = (AuthenticationToken)authInfo;
        string id = authToken.GetProperty("Id");
        string name = OAuthAccountMetadata.RemoveOAuthPrefix(id);
        return new OAuthAccountMetadata(id, name, authToken.TokenState.Token);
      }
      return null;
    }

    /// <summary>
    /// In production the prefix is returned unchanged. Otherwise three parts are prepended: 'sl',
    /// up to the first three characters of the configuration key in lower case (or 'na' when there
    /// is no configuration), and '_'. Key 'Staging' turns 'rplus:' into 'slsta_rplus:', and key
    /// 'QA' gives 'slqa_rplus:'.
    /// </summary>
    private static string ResolvePrefix(string prefix)
    {
      if (Infragistics.RVUtility.IsProduction())
      {
        return prefix;
      }

      string envPrefix = "sl";
      string key = InfragisticsAPIRequestBase.CurrentConfiguration == null ? "na" : InfragisticsAPIRequestBase.CurrentConfiguration.Key;
      return envPrefix + NativeStringUtility.ToLowerInvariant(key.Length > 3 ? NativeStringUtility.Substring(key, 0, 3) : key)
        + "_" + prefix;
    }

    private static string ApplyPrefix(string value, string prefix)
    {
      return ResolvePrefix(prefix) + value;
    }

    private static bool MatchesPrefix(string value, string prefix)
    {
      return value.StartsWith(ResolvePrefix(prefix));
    }

    /// <summary>
    /// Strips by length only, without checking the content. With the production prefix 'rplus:' (6
    /// characters), 'rplus:Sales' (11 characters) yields the 5 characters 'Sales'.
    /// </summary>
    private static string RemovePrefix(string name, string prefix)
    {
      prefix = ResolvePrefix(prefix);
      return NativeStringUtility.Substring(name, prefix.Length, (name.Length - prefix.Length));
    }

    /// <summary>
    /// The password is not copied; only the id, the unprefixed name, the user and the domain are.
    /// </summary>
    private GenericAccountMetadata CreateGenericAccountMetadata(AuthenticationCredentials authCreds)
    {
      string id = authCreds.GetProperty("Id");
      string name = RemovePrefix(authCreds.GetProperty("Name"), RPlusAccountPrefix);
      string username = authCreds.User;
      string domain = authCreds.Domain;
      return new GenericAccountMetadata(id, name, username, domain);
    }

    /// <summary>
    /// Carries the credential's Key as the user, plus the session token; the secret key is not
    /// copied.
    /// </summary>
    private AwsAccountMetadata CreateAwsAccountMetadata(AuthenticationAws authCreds)
    {
      string id = authCreds.GetProperty("Id");
      string name = RemovePrefix(authCreds.GetProperty("Name"), AwsAccountMetadata.RPlusAwsAccountPrefix);
      string sessionToken = authCreds.SessionToken;
      string user = authCreds.Key;
      return new AwsAccountMetadata(id, name, user, sessionToken);
    }

    /// <summary>
    /// The client secret is not copied into the metadata.
    /// </summary>
    private TwoLeggedOAuthAccountMetadata CreateTwoLeggedOAuthAccountMetadata(AuthenticationTwoLeggedOAuth authCreds)
    {
      string id = authCreds.GetProperty("Id");
      string name = RemovePrefix(authCreds.GetProperty("Name"), TwoLeggedOAuthAccountMetadata.TwoLeggedAccountPrefix);
      return new TwoLeggedOAuthAccountMetadata(id, name, authCreds.ClientId);
    }
  }
  #endregion
}
