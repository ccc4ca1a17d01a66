/*
 * Manages the accounts used by data sources for one context, keeping some in local OAuth storage
 * and the rest on a server credentials API. OAuth accounts go to OAuthAccountStorage when not
 * embedded. Other accounts are converted to GenericAccountMetadata and sent through request
 * objects that _reqManager executes. The account kind is carried in the id: AddAccount writes a
 * type prefix, and TransformGenericAccount reads it back to rebuild AWS, two-legged or empty
 * metadata from the generic records the server returns. Every public method returns void and
 * reports its outcome through the success and error callbacks it is given.
 */
namespace Infragistics
{
    public class AccountManagerRemote : IAccountManager
    {
        /// <summary>
        /// Local store of OAuth providers and their data-source associations, always addressed with
        /// _contextId.
        /// </summary>
        private readonly OAuthAccountStorage _oauthStorage;
        /// <summary>
        /// Runs every server request built in this class.
        /// </summary>
        private SimpleRequestManager _reqManager;
        private string _contextId;

        /// <summary>
        /// Each instance creates its own storage and request manager. The context id given here is
        /// passed to every request and storage call.
        /// </summary>
        public AccountManagerRemote(string contextId)
        {
            _contextId = contextId;
            _oauthStorage = new OAuthAccountStorage();
            _reqManager = new SimpleRequestManager();
        }

        public string ContextId => _contextId;

        /// <summary>
        /// True only for OAuth accounts outside embedded mode; these are the accounts kept in local
        /// storage instead of on the server.
        /// </summary>
        private static bool IsOAuthAccountInApp(AccountMetadata account)
        {
            return account is OAuthAccountMetadata && !global::Reveal.Sdk.SdkUtility.IsEmbedded();
        }

        /// <summary>
        /// Stores the account locally or on the server and mutates the caller's object along the
        /// way. account.Id is first rewritten from account.Name with a type prefix, and for server
        /// saves it is replaced again by the id the server returns, before success runs. For
        /// example, an AWS account named Sales gets Id = RPlusAwsAccountPrefix + "Sales" before the
        /// request is built.
        /// </summary>
        public void AddAccount(AccountMetadata account, ExecutionBlock success, ObjectBlock error)
        {
            if(account is OAuthAccountMetadata) //if oauth account, create specific account prefix
            {
                // The prefix is set before the storage choice, so every OAuth account carries it
                // whether it is stored locally or not. SetAssignment relies on HasOAuthPrefix to
                // recognise these ids.
                account.Id = OAuthAccountMetadata.ApplyOAuthPrefix(((OAuthAccountMetadata)account).Name);
            }

            if(IsOAuthAccountInApp(account))
            {
                var oauthProvider = ((OAuthAccountMetadata)account).ToProviderGenericOAuth(this.ContextId);
                // The storage failure callback takes no argument, so a fixed ReportPlusError is
                // built for the caller's error callback.
                _oauthStorage.SaveOAuthProvider(this._contextId, oauthProvider, success, () => error(new Infragistics.ReportPlus.DataLayer.ReportPlusError("Unable to save oauth account")));
            }
            else
            {
                // MatchAwsAccount and MatchTwoLeggedOAuthAccount look for these prefixes when
                // accounts come back from the server. Other account types keep the Id they arrived
                // with.
                if(account is AwsAccountMetadata)
                {
                    account.Id = AwsAccountMetadata.RPlusAwsAccountPrefix + account.Name;
                }
                else if(account is TwoLeggedOAuthAccountMetadata)
                {
                    account.Id = TwoLeggedOAuthAccountMetadata.TwoLeggedAccountPrefix + account.Name;
                }

                // An OAuth account only reaches this point when embedded, and then nothing is
                // saved and the error callback is called.
                if(!(account is OAuthAccountMetadata))
                {
                    var request = new CredentialsSaveAccountRequest(ContextId,
                        ConvertToGenericAccount(account),
                        (RequestBase r, object o) =>
                        {
                            // The server's id replaces the prefixed one.
                            // CredentialsSaveAccountRequest falls back to the id it sent when the
                            // response has none.
                            account.Id = (string)o;
                            success();
                        },
                        (RequestBase r, CloudError e) => error(e));
                    _reqManager.ExecuteAndManage(request);
                }
                else
                {
                    error(new Infragistics.ReportPlus.DataLayer.ReportPlusError("Unable to save oauth account"));
                }
            }
        }

        /// <summary>
        /// Recognises ids written by AddAccount for AWS accounts.
        /// </summary>
        private bool MatchAwsAccount(string accountId)
        {
            return accountId.StartsWith(AwsAccountMetadata.RPlusAwsAccountPrefix);
        }

        /// <summary>
        /// Recognises ids written by AddAccount for two-legged OAuth accounts.
        /// </summary>
        private bool MatchTwoLeggedOAuthAccount(string accountId)
        {
            return accountId.StartsWith(TwoLeggedOAuthAccountMetadata.TwoLeggedAccountPrefix);
        }

        /// <summary>
        /// Rebuilds typed metadata from a server record by its id. The exact empty-account id gives
        /// a new EmptyAccountMetadata. An AWS or two-legged prefix gives that type, with Password
        /// moved into SecretKey or ClientSecret. Any other id returns the generic record unchanged.
        /// The empty check runs first.
        /// </summary>
        private AccountMetadata TransformGenericAccount(GenericAccountMetadata account)
        {
            if(account.Id.Equals(EmptyAccountMetadata.AccountId))
            {
                return new EmptyAccountMetadata();
            }
            else if(MatchAwsAccount(account.Id))
            {
                return new AwsAccountMetadata(account.Id, account.Name, account.Username, account.Domain){ SecretKey = account.Password};
            }
            else if(MatchTwoLeggedOAuthAccount(account.Id))
            {
                return new TwoLeggedOAuthAccountMetadata(account.Id, account.Name, account.Username){ClientSecret = account.Password};
            }
            return account;
        }

        /// <summary>
        /// Maps typed metadata to the generic form the server requests take. AWS puts AccessKey and
        /// SessionToken in the third and fourth constructor arguments and SecretKey in Password.
        /// Two-legged puts ClientId third, null fourth and ClientSecret in Password. Generic
        /// metadata is passed through as is, and any other type yields null.
        /// </summary>
        private GenericAccountMetadata ConvertToGenericAccount(AccountMetadata account)
        {
            if(account is AwsAccountMetadata)
            {
                var awsAccount = (AwsAccountMetadata)account;
                return new GenericAccountMetadata(awsAccount.Id, awsAccount.Name, awsAccount.AccessKey, awsAccount.SessionToken){ Password = awsAccount.SecretKey};
            }
            else if(account is TwoLeggedOAuthAccountMetadata)
            {
                var twoLeggedAccount = (TwoLeggedOAuthAccountMetadata)account;
                return new GenericAccountMetadata(twoLeggedAccount.Id, twoLeggedAccount.Name, twoLeggedAccount.ClientId, null){ Password = twoLeggedAccount.ClientSecret};
            }
            else if(account is GenericAccountMetadata)
            {
                return (GenericAccountMetadata)account;
            }
            return null;
        }

        public void GetAccount(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, ObjectBlock success, ObjectBlock error)
        {
            //don't need an account for anonymous based providers
            if(RVCredentialsHelper.HasAnonymousAuthentication(dataSource))
            {
                // No request is made in this case; the caller gets an EmptyAccountMetadata
                // directly.
                success(new EmptyAccountMetadata());
                return;
            }

            // A result that is not a generic record is reported by calling error with a null
            // argument.
            RequestSuccessBlock onSuccess = (RequestBase r, object o) =>
            {
                if(o is GenericAccountMetadata)
                {
                    success(TransformGenericAccount((GenericAccountMetadata)o));
                }
                else
                {
                    error(null);
                }
            };
            RequestErrorBlock onError = (RequestBase r, CloudError e) => error(e);
            var jsonDataSource = dataSource.ToJson();
            // The data source travels to the server as its JSON form wrapped in a CPJSONObject.
            var actualDataSource = new CPJSONObject(jsonDataSource);
            var request = new GetAccountMetadataForDataSourceRequest(ContextId,
                actualDataSource,
                onSuccess,
                onError
                );
            _reqManager.ExecuteAndManage(request);
        }

        /// <summary>
        /// Passes success one combined CPList: server accounts first, each run through
        /// TransformGenericAccount, then the locally stored OAuth accounts when not embedded.
        /// </summary>
        public void GetAccounts(ObjectBlock success, ObjectBlock error)
        {
            var request = new CredentialsGetAccountsRequest(ContextId,
                (RequestBase r, object o) =>
                {
                    var accounts = new CPList();
                    // CredentialsGetAccountsRequest builds a CPList of GenericAccountMetadata,
                    // which is empty when the response was null. These casts expect that shape.
                    var resultList = (CPList)o;
                    for(int i = 0; i < resultList.Count; i++)
                    {
                        accounts.Add(TransformGenericAccount((GenericAccountMetadata)resultList[i]));
                    }

                    //add in the locally stored oauth accounts if not embedded
                    if(!global::Reveal.Sdk.SdkUtility.IsEmbedded())
                    {
                        var oauthAccounts = _oauthStorage.GetAllOAuthAccountMetadata(this._contextId);
                        for(int i = 0; i < oauthAccounts.Count; i++)
                        {
                            accounts.Add(oauthAccounts[i]);
                        }
                    }

                    success(accounts);
                },
                (RequestBase r, CloudError e) => error(e));
            _reqManager.ExecuteAndManage(request);
        }

        /// <summary>
        /// Makes the same storage choice as AddAccount. Local OAuth accounts are removed from
        /// storage by Id, and every other account is sent to the server in its generic form.
        /// </summary>
        public void DeleteAccount(AccountMetadata account, ExecutionBlock success, ObjectBlock error)
        {
            if(IsOAuthAccountInApp(account))
            {
                _oauthStorage.RemoveOAuthProvider(this._contextId, account.Id, success, () => error(new Infragistics.ReportPlus.DataLayer.ReportPlusError("Couldn't remove account")));
            }
            else
            {
                var request = new CredentialsDeleteAccountRequest(ContextId,
                ConvertToGenericAccount(account),
                (RequestBase r, object o) => success(),
                (RequestBase r, CloudError e) => error(e)
                );
                _reqManager.ExecuteAndManage(request);
            }
        }

        /// <summary>
        /// Links an account id to a data source. The OAuth check comes first, so a prefixed id
        /// outside embedded mode is handled by local storage. The empty-account id then succeeds
        /// without any request, and any other id goes to the server.
        /// </summary>
        public void SetAssignment(string securityId, Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, ExecutionBlock success, ObjectBlock error)
        {
            if(OAuthAccountMetadata.HasOAuthPrefix(securityId) && !global::Reveal.Sdk.SdkUtility.IsEmbedded())
            {
                _oauthStorage.Associate(
                    this._contextId,
                    securityId,
                    datasource,
                    success,
                    (Infragistics.ReportPlus.DataLayer.ReportPlusError e) =>  error(e)
                );
                return;
            }

            if(securityId == EmptyAccountMetadata.AccountId)
            {
                success();
                return;
            }

            var jsonDataSource = datasource.ToJson();
            var actualDataSource = new CPJSONObject(jsonDataSource);
            var request = new CredentialsDataSourceAssociateRequest(ContextId,
                actualDataSource,
                securityId,
                (RequestBase r, object o) =>
                {
                    //update the item
                    var utility = RVUtility.Utility(ContextId);
                    // success is handed to SetDataSourceAssignment instead of being called here.
                    // It receives the string the server returned together with securityId.
                    utility.SetDataSourceAssignment((string)o, securityId, success);
                },
                (RequestBase r, CloudError e) => error(e)
            );
            _reqManager.ExecuteAndManage(request);
        }

        public void DeleteAllAccounts(ExecutionBlock executionBlock, ObjectBlock objectBlock)
        {
        }

        /// <summary>
        /// Unlike DeleteAccount, this ignores embedded mode: any data source that has a local OAuth
        /// provider has its association removed locally, and no server call is made.
        /// </summary>
        public void DeleteAssignment(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, ExecutionBlock success, ObjectBlock error)
        {
            // check if an oauth account datasource
            var account = this._oauthStorage.GetOAuthProviderForDataSource(this._contextId, datasource);
            if(account != null)
            {
                this._oauthStorage.DeleteAssociation(this._contextId, datasource, success, error);
                return;
            }

            //if not a oauth account datasource then make a cloud api call to remove the datasource assoc
            var datasourceId = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(datasource);
            var request = new CredentialsDeleteAssociationRequest(
                ContextId,
                datasourceId,
                (RequestBase r, object o) => success(),
                (RequestBase r, CloudError e) => error(e)
                );
            _reqManager.ExecuteAndManage(request);
        }

        public void GetAssignment(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, ObjectBlock success, ObjectBlock error)
        {
            error(new Infragistics.ReportPlus.DataLayer.ReportPlusError("Not implemented"));
        }

        /// <summary>
        /// Checks that an account can connect to a data source through EditorVerifyAccountRequest.
        /// A response with Verified false counts as a failure: its code and message are copied into
        /// a CloudError, so both failure paths reach error in the same form through
        /// CreateErrorFromCloudError.
        /// </summary>
        public void VerifyConnection(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, string dashboardId, AccountMetadata accountMetadata, ExecutionBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock error)
        {
            RequestSuccessBlock onSuccess = (RequestBase r, object o) =>
            {
                VerifyCredentialsResponse response = (VerifyCredentialsResponse)o;

                if(response.Verified)
                {
                    success();
                }
                else
                {
                    var err = new CloudError()
                    {
                        ErrorCode = response.ErrorCode,
                        ErrorMessage = response.ErrorMessage
                    };
                    error(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(err));
                }
            };

            RequestErrorBlock onError = (RequestBase r, CloudError e) =>
            {
                error(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(e));
            };

            SessionRequestBase request = null;

            var jsonDataSource = datasource.ToJson();
            var actualDataSource = new CPJSONObject(jsonDataSource);

            CPJSONObject token = null;

            //oauth account metadata
            if(accountMetadata is OAuthAccountMetadata)
            {
                // OAuth accounts send only their token, nested under a "token" key, with Token
                // authentication and empty strings for the other credential fields.
                token = new CPJSONObject();
                token.SetJSONForKey("token", (CPJSONObject)((OAuthAccountMetadata)accountMetadata).Token);

                request = new EditorVerifyAccountRequest(ContextId,
                    actualDataSource,
                    accountMetadata.Id,
                    AuthenticationType.Token,
                    string.Empty,
                    string.Empty,
                    string.Empty,
                    token,
                    onSuccess,
                    onError);
            }
            //other types of credentials properties
            else
            {
                string accessKey = null;
                string username = null;
                string secretKey = null;
                // Windows is the default. An account type not matched below, such as
                // EmptyAccountMetadata, is verified with Windows authentication and null
                // credentials. token stays null for every non-OAuth account.
                int authenticationType = AuthenticationType.Windows;

                if(accountMetadata is GenericAccountMetadata)
                {
                    var generic = (GenericAccountMetadata)accountMetadata;
                    // For generic accounts the Domain value goes in the accessKey slot.
                    accessKey = generic.Domain;
                    username = generic.Username;
                    secretKey = generic.Password;
                }
                else if(accountMetadata is AwsAccountMetadata)
                {
                    var aws = (AwsAccountMetadata)accountMetadata;
                    // AWS sends SessionToken as accessKey and AccessKey as username. Two-legged
                    // accounts below leave accessKey null.
                    accessKey = aws.SessionToken;
                    username = aws.AccessKey;
                    secretKey = aws.SecretKey;
                    authenticationType = AuthenticationType.Aws;
                }
                else if(accountMetadata is TwoLeggedOAuthAccountMetadata)
                {
                    var twoLegged = (TwoLeggedOAuthAccountMetadata)accountMetadata;
                    username = twoLegged.ClientId;
                    secretKey = twoLegged.ClientSecret;
                    authenticationType = AuthenticationType.TwoLeggedOAuth;
                }

                request = new EditorVerifyAccountRequest(ContextId,
                    actualDataSource,
                    accountMetadata.Id,
                    authenticationType,
                    accessKey,
                    username,
                    secretKey,
                    token,
                    onSuccess,
                    onError);
            }
            _reqManager.ExecuteAndManage(request);
        }

        /// <summary>
        /// Verifies the data source alone, without an account. The API client's VerifyConnection
        /// builds the request, and this method only executes it.
        /// </summary>
        public void VerifyConnection(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, ExecutionBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock error)
        {
            var request = RevealServerApiClient.VerifyConnection(
                this._contextId,
                datasource,
                success,
                error);
            this._reqManager.ExecuteAndManage(request);
        }

        /// <summary>
        /// Handles success and failure the same way as the account-based VerifyConnection, but
        /// sends only the data source JSON and the account Id through VerifyDataSourceRequest.
        /// accountMetadata must not be null, because its Id is read.
        /// </summary>
        public void VerifyDataSource(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, string dashboardId, AccountMetadata accountMetadata, ExecutionBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock error)
        {
            RequestSuccessBlock onSuccess = (RequestBase r, object o) =>
            {
                VerifyDataSourceResponse response = (VerifyDataSourceResponse)o;

                if(response.Verified)
                {
                    success();
                }
                else
                {
                    var err = new CloudError()
                    {
                        ErrorCode = response.ErrorCode,
                        ErrorMessage = response.ErrorMessage
                    };
                    error(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(err));
                }
            };

            RequestErrorBlock onError = (RequestBase r, CloudError e) =>
            {
                error(MetadataProviderNativeClientRemote.CreateErrorFromCloudError(e));
            };

            var jsonDataSource = datasource.ToJson();
            var actualDataSource = new CPJSONObject(jsonDataSource);

            var request = new VerifyDataSourceRequest(ContextId,
                actualDataSource,
                accountMetadata.Id,
                onSuccess,
                onError);
            _reqManager.ExecuteAndManage(request);
        }
    }
}
