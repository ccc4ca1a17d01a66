/*
 * Implements account management on the local engine. It stores accounts through AccountStorage,
 * links each data source to an account id, and checks connections by handing providers the
 * resolved credentials. Plain assignments live in a JSON-file store keyed by the data source's
 * non-canonical unique identifier. OAuth associations live in OAuthAccountStorage, which is
 * consulted first. A lookup goes from data source to assignment id to AuthenticationInfo, and the
 * empty account id maps to empty credentials. Many results go back through NotifyObserver or
 * NotifyError, which run callbacks via NativeRPUIUtility.ExecuteOnMainThread, including results
 * raised from tasks on the context's TaskExecutor.
 */
using System.Collections.Generic;

namespace Infragistics
{
    using AuthenticationInfo = Infragistics.ReportPlus.DataLayer.AuthenticationInfo;
    using AuthenticationToken = Infragistics.ReportPlus.DataLayer.AuthenticationToken;
    using BaseDataSource = Infragistics.ReportPlus.DashboardModel.BaseDataSource;
    using DashboardModelUtils = Infragistics.ReportPlus.DataLayer.DashboardModelUtils;
    using DataLayerErrorBlock = Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock;
    using IDataLayerContext = Infragistics.ReportPlus.DataLayer.IDataLayerContext;
    using IProviderBase = Infragistics.ReportPlus.DataLayer.IProviderBase;
    using ProviderVerifyConnectionRequest = Infragistics.ReportPlus.DataLayer.ProviderVerifyConnectionRequest;
    using ReportPlusError = Infragistics.ReportPlus.DataLayer.ReportPlusError;
    using DataLayerBlock = Infragistics.ReportPlus.DataLayer.DataLayerBlock;

  /// <summary>
  /// Implementation of IAccountManager that uses the local engine to handle connections.
  /// </summary>
  public class AccountManagerLocal : IAccountManager
  {
    /// <summary>
    /// Saves and reads accounts for this context, and turns resolved credentials back into
    /// AccountMetadata.
    /// </summary>
    private readonly AccountStorage _accountStorage;

    private readonly OAuthAccountStorage _oauthStorage;

    /// <summary>
    /// Maps non-OAuth data sources to security ids; its set and delete calls return a bool and take
    /// an error block, and callers here signal success only on a true result.
    /// </summary>
    private readonly IAccountAssignmentStorage _accountAssignmentStorage;

    private readonly SimpleRequestManager _reqManager;

    private readonly IDataLayerContext _context;

    /// <summary>
    /// Set as ApplicationContextId on each provider request built here, and used as the key for
    /// OAuth storage lookups.
    /// </summary>
    private string _contextId;

    private static readonly ILogger log = LoggerFactory.Instance.GetLogger("AccountManager");

    private string ContextId
    {
      get { return _contextId; }
    }

    /// <summary>
    /// Binds all storage and the data layer context to one context id; the assignment store is
    /// built from that context.
    /// </summary>
    public AccountManagerLocal(string contextId)
    {
      this._contextId = contextId;
      this._context = DataLayerContextManager.Context(contextId);
      this._reqManager = new SimpleRequestManager();
      this._accountStorage = new AccountStorage(contextId);
      this._accountAssignmentStorage = new JsonFileAccountAssignmentStorage(this._context);
      this._oauthStorage = new OAuthAccountStorage();
    }

    public void AddAccount(AccountMetadata account, ExecutionBlock success, ObjectBlock error)
    {
      this._accountStorage.Add(account, success, error);
    }

    /// <summary>
    /// Anonymous data sources succeed at once with EmptyAccountMetadata, synchronously and without
    /// main-thread dispatch. Otherwise the assigned id is looked up. A null id or a failed lookup
    /// both report 'Missing assignment', and the empty account id yields EmptyAccountMetadata. Any
    /// other id is resolved to credentials and converted by AccountStorage; an id with nothing
    /// stored reports 'Missing credential: ' plus the id.
    /// </summary>
    public void GetAccount(BaseDataSource dataSource, ObjectBlock success, ObjectBlock error)
    {
      if (RVCredentialsHelper.HasAnonymousAuthentication(dataSource))
      {
        success(new EmptyAccountMetadata());
        return;
      }

      GetAssignment(dataSource, assignment => 
      {
        if (assignment == null)
        {
          NotifyObserver(error, "Missing assignment");
          return;
        }

        if (assignment.Equals(EmptyAccountMetadata.AccountId))
        {
          NotifyObserver(success, new EmptyAccountMetadata());
          return;
        }

        string securityId = (string) assignment;
        var authInfo = ResolveCredentials(securityId);

        if (authInfo != null)
        {
          NotifyObserver(success, _accountStorage.CreateAccountMetadata(authInfo));
        }
        else
        {
          NotifyObserver(error, "Missing credential: " + securityId);
        }
      }, e => 
      {
        NotifyObserver(error, "Missing assignment");
      });
    }

    /// <summary>
    /// Returns the list from AccountStorage.GetAll synchronously.
    /// </summary>
    public void GetAccounts(ObjectBlock success, ObjectBlock error)
    {
      success(GetAccountsImpl());
    }

    /// <summary>
    /// The OAuth prefix on the id decides the store. OAuth ids are associated through
    /// OAuthAccountStorage. Other ids are written to the assignment store under the data source's
    /// non-canonical unique identifier.
    /// </summary>
    public void SetAssignment(string securityId, BaseDataSource datasource, ExecutionBlock success, ObjectBlock error)
    {
      if (AccountStorage.IsOauthAccount(securityId))
      {
        _oauthStorage.Associate(this._contextId, securityId, datasource, success, (e) => error(e));
      }
      else
      {
        string dsId = DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(datasource);

        if (_accountAssignmentStorage.SetAssignment(securityId, dsId,
        (e) =>
        {
          log.Error("SetAssignment failed for datasource '{}'. Error follows: {}", dsId, e);
          NotifyObserver(error, e);
        }))
        {
          NotifyObserver(success);
        }
      }
    }

    /// <summary>
    /// OAuth associations take precedence: if one exists, its AccountId is returned without reading
    /// the assignment store. Callbacks here are invoked directly, not dispatched to the main
    /// thread.
    /// </summary>
    public void GetAssignment(BaseDataSource datasource, ObjectBlock success, ObjectBlock error)
    {
      ProviderGenericOAuth providerOAuth = _oauthStorage.GetOAuthProviderForDataSource(_contextId, datasource);
      if (providerOAuth != null)
      {
        success(providerOAuth.AccountId);
        return;
      }

      string nsUniqueDsId = DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(datasource);
      _accountAssignmentStorage.GetAssignmentId(nsUniqueDsId, (string sid) =>
      {
        success(sid);
      }, (e) => error(e));
    }

    /// <summary>
    /// Removes whichever association GetAssignment would find first: the OAuth one if present,
    /// otherwise the JSON assignment.
    /// </summary>
    public void DeleteAssignment(BaseDataSource datasource, ExecutionBlock success, ObjectBlock error)
    {
      if (null != _oauthStorage.GetOAuthProviderForDataSource(_contextId, datasource))
      {
        _oauthStorage.DeleteAssociation(_contextId, datasource, success, error);
      }
      else
      {
        string dsId = DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(datasource);
        if (_accountAssignmentStorage.DeleteAssignmentForDataSource(dsId,
          (e) =>
          {
            log.Error("DeleteAssignment failed for datasource '{}'. Error follows: {}", dsId, e);
            error(e);
          }))
        {
          success();
        }
      }
    }

    /// <summary>
    /// Removes the stored account, then clears every data source assignment pointing at its id, so
    /// no data source refers to a deleted account. A failed removal reports a null error object.
    /// </summary>
    public void DeleteAccount(AccountMetadata account, ExecutionBlock success, ObjectBlock error)
    {
      _accountStorage.Remove(account.Id, () =>
      {
        if (_accountAssignmentStorage.DeleteAssignmentForSecurityId(account.Id, 
          (e) =>
          {
            log.Error("DeleteAssignment failed for sid '{}'. Error follows: {}", account.Id, e);
            NotifyObserver(error, e);}))
        {
          NotifyObserver(success);
        }
      }, () =>
      {
        NotifyObserver(error, null);
      });
    }

    /// <summary>
    /// Deletes accounts in sequence via DeleteAccountsImpl, then clears assignments pointing at the
    /// empty account id. The first failure stops the chain.
    /// </summary>
    public void DeleteAllAccounts(ExecutionBlock success, ObjectBlock error)
    {
      CPList accounts = GetAccountsImpl();
      DeleteAccountsImpl(accounts, () =>
      {
        if (_accountAssignmentStorage.DeleteAssignmentForSecurityId(EmptyAccountMetadata.AccountId,
          (e) => error(e)))
        {
          success();
        }
      }, error);
    }

    /// <summary>
    /// Accounts with an Id are resolved from storage; metadata without an Id is turned into
    /// credentials from its own fields.
    /// </summary>
    public AuthenticationInfo GetAuthenticationInfo(AccountMetadata accountMetadata)
    {
      if (accountMetadata.Id != null)
      {
        return ResolveCredentials(accountMetadata.Id);
      }
      else
      {
        return CreateAuthInfoFromMetadata(accountMetadata);
      }
    }

    /// <summary>
    /// Uses credentials from the given metadata, not from the data source's assignment. Both the
    /// provider's error and a failure to run the task reach error on the main thread.
    /// </summary>
    public void VerifyConnection(BaseDataSource datasource, string dashboardId, AccountMetadata accountMetadata, ExecutionBlock success,
      DataLayerErrorBlock error)
    {
      IProviderBase provider = GetProvider(datasource.Provider, _context);
      if (provider == null)
      {
        error(new ReportPlusError("Provider type not registered: " + datasource.Provider));
        return;
      }

      AuthenticationInfo authInfo = GetAuthenticationInfo(accountMetadata);
      ProviderVerifyConnectionRequest request = new ProviderVerifyConnectionRequest(datasource, authInfo);
      request.Context.ApplicationContextId = ContextId;

      var taskhandle = new ReportPlus.DataLayer.Api.TaskHandle();
      _context.TaskExecutor.ExecuteAsync(
        () =>
        {
          provider.VerifyConnection(_context, request, () =>
          {
            NotifyObserver(success);
          }, e =>
          {
            NotifyError(error, e);
          });
        }, e =>
        {
          NotifyError(error, e);
        }
      );
    }

    /// <summary>
    /// Data sources that must use the server engine are verified remotely, with the request tracked
    /// by _reqManager. Locally, credentials come from the data source's assignment, or from the
    /// empty account id when authentication is anonymous.
    /// </summary>
    public void VerifyConnection(BaseDataSource datasource, ExecutionBlock success, DataLayerErrorBlock error)
    {
      if (RPDatasourceHelper.DataSourceShouldUseServerEngine(datasource))
      {
        var req = RevealServerApiClient.VerifyConnection(
          this._contextId, datasource, () => this.NotifyObserver(success), (e) => this.NotifyError(error, e));
        this._reqManager.ExecuteAndManage(req);
        return;
      }

      IDataLayerContext ctx = this._context;
      IProviderBase provider = GetProvider(datasource.Provider, ctx);
      if (provider == null)
      {
        error(new ReportPlusError("Provider type not registered: " + datasource.Provider));
        return;
      }

      ObjectBlock verifyBlock = (object s) =>
      {
        // A null id sends the request with no credentials; the empty account id becomes
        // AuthenticationEmptyCredentials through ResolveCredentials.
        AuthenticationInfo auth = s == null ? null : this.ResolveCredentials((string)s);

        var taskhandle = new ReportPlus.DataLayer.Api.TaskHandle();
        ProviderVerifyConnectionRequest request = new ProviderVerifyConnectionRequest(datasource, auth);
        request.Context.ApplicationContextId = ContextId;

        ctx.TaskExecutor.ExecuteAsync(
          () =>
          {
            provider.VerifyConnection(ctx, request, () =>
            {
              NotifyObserver(success);
            }, e =>
            {
              NotifyError(error, e.ErrorMessage);
            });
          }, e => 
          {
            NotifyError(error, e.ErrorMessage);
          }
        );
      };

      if (RVCredentialsHelper.HasAnonymousAuthentication(datasource))
      {
        verifyBlock(EmptyAccountMetadata.AccountId);
        return;
      }

      // A lookup failure is reported as 'Missing assignment' rather than passing on the underlying
      // error.
      GetAssignment(datasource, (sid) =>
      {
        verifyBlock(sid);
      }, (e) => 
      {
        NotifyError(error, "Missing assignment");
      });
    }

    /// <summary>
    /// Follows the same flow as the metadata-based VerifyConnection, but calls the provider's
    /// VerifyDataSource with a ProviderVerifyDataSourceRequest.
    /// </summary>
    public void VerifyDataSource(BaseDataSource datasource, string dashboardId, AccountMetadata accountMetadata, ExecutionBlock success,
      DataLayerErrorBlock error)
    {
      var taskhandle = new ReportPlus.DataLayer.Api.TaskHandle();
      IDataLayerContext ctx = this._context;
      IProviderBase provider = GetProvider(datasource.Provider, ctx);
      if (provider == null)
      {
        error(new ReportPlusError("Provider type not registered: " + datasource.Provider));
        return;
      }

      AuthenticationInfo authInfo = GetAuthenticationInfo(accountMetadata);
      ReportPlus.DataLayer.ProviderVerifyDataSourceRequest request = new ReportPlus.DataLayer.ProviderVerifyDataSourceRequest(datasource, authInfo);
      request.Context.ApplicationContextId = ContextId;

      ctx.TaskExecutor.ExecuteAsync(
        () =>
        {
          provider.VerifyDataSource(ctx, request, () =>
          {
            NotifyObserver(success);
          }, e =>
          {
            NotifyError(error, e);
          });
        }, e =>
        {
          NotifyError(error, e);
        }
      );
    }

    /// <summary>
    /// Checks data providers first and falls back to resource providers. Null means neither knows
    /// the id, which callers report as 'Provider type not registered'.
    /// </summary>
    private static IProviderBase GetProvider(string providerId, IDataLayerContext ctx)
    {
      IProviderBase provider = ctx.GetDataProvider(providerId);
      if (provider == null)
      {
        provider = ctx.GetResourceProvider(providerId);
      }
      return provider;
    }

    /// <summary>
    /// The empty account id maps to new empty credentials without touching storage; any other id
    /// comes from AccountStorage and may be null.
    /// </summary>
    private AuthenticationInfo ResolveCredentials(string securityId)
    {
      if (securityId == EmptyAccountMetadata.AccountId)
      {
        return new ReportPlus.DataLayer.AuthenticationEmptyCredentials();
      }

      return _accountStorage.Get(securityId);
    }

    /// <summary>
    /// Builds credentials from metadata by its runtime type. For OAuth, the token state is replaced
    /// so that the metadata's own token is used. Any type not matched earlier is cast to
    /// GenericAccountMetadata, so it must be one or the cast throws.
    /// </summary>
    private AuthenticationInfo CreateAuthInfoFromMetadata(AccountMetadata account)
    {
      if (account is OAuthAccountMetadata)
      {
        OAuthAccountMetadata a = (OAuthAccountMetadata)account;
        AuthenticationToken token = AuthenticationToken.FromOAuthProvider(a.ToProviderGenericOAuth(ContextId));
        AuthenticationToken.TokenState tokenState = new AuthenticationToken.TokenState();
        tokenState.Token = a.Token;
        token.TokenState = tokenState;
        return token;
      }
      else if (account is AwsAccountMetadata)
      {
        AwsAccountMetadata a = (AwsAccountMetadata)account;
        return new ReportPlus.DataLayer.AuthenticationAws(a.AccessKey, a.SecretKey, a.SessionToken);
      }
      else if (account is TwoLeggedOAuthAccountMetadata)
      {
        TwoLeggedOAuthAccountMetadata a = (TwoLeggedOAuthAccountMetadata)account;
        return new ReportPlus.DataLayer.AuthenticationTwoLeggedOAuth(a.ClientId, a.ClientSecret);
      }
      else
      {
        GenericAccountMetadata a = (GenericAccountMetadata)account;
        return new ReportPlus.DataLayer.AuthenticationCredentials(a.Username, a.Password, a.Domain);
      }
    }

    /// <summary>
    /// These helpers run callbacks through NativeRPUIUtility.ExecuteOnMainThread, so results raised
    /// inside TaskExecutor work are handed back on that path.
    /// </summary>
    private void NotifyObserver(ExecutionBlock execute)
    {
      NativeRPUIUtility.ExecuteOnMainThread(() =>
      {
        execute();
      });
    }

    private void NotifyError(DataLayerErrorBlock errorBlock, string errorMessage)
    {
      this.NotifyError(errorBlock, new ReportPlusError(errorMessage));
    }

    private void NotifyError(DataLayerErrorBlock errorBlock, ReportPlusError error)
    {
      NativeRPUIUtility.ExecuteOnMainThread(() =>
      {
        errorBlock(error);
      });
    }

    private void NotifyObserver(ObjectBlock execute, object result)
    {
      NativeRPUIUtility.ExecuteOnMainThread(() =>
      {
        execute(result);
      });
    }

    /// <summary>
    /// Consumes the list in place from its last element, deleting one account and recursing only
    /// from that deletion's success callback, so deletions never overlap. With accounts A, B, C it
    /// deletes C, then B, then A, then calls success. An empty list calls success at once if one is
    /// given. An error stops the recursion and leaves the remaining items in the list.
    /// </summary>
    private void DeleteAccountsImpl(CPList accounts, ExecutionBlock success, ObjectBlock error)
    {
      if (accounts.Count == 0)
      {
        if (success != null)
        {
          success();
        }
      }
      else
      {
        int index = accounts.Count - 1;
        AccountMetadata account = (AccountMetadata)accounts[index];
        accounts.RemoveAt(index);
        DeleteAccount(account, () =>
        {
          DeleteAccountsImpl(accounts, success, error);
        }, error);
      }
    }

    private CPList GetAccountsImpl()
    {
      return _accountStorage.GetAll();
    }
  }
}
