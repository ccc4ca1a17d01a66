using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    #region SelectCredentialsForDatasource

    /// <summary>
    /// Base model class for UI controller sessions having to do with credentials.
    /// </summary>
    public class SelectCredentialsForDatasource : ModelBase
    {
        IAccountManager _accountManager;

        public DataSourceContext Context { get; set; }
        public AccountMetadata AccountMetadata { get; set; }
        public Boolean SkipAssignment { get; set; }

        public SelectCredentialsForDatasource(string contextId, BaseDataSource datasource, IAccountManager accountManager) : base(contextId)
        {
            Context = new DataSourceContext(contextId, datasource);
            _accountManager = accountManager;
        }

        public AccountMetadata VerifiedAccount { get; set; }

        /// <summary> 
        /// Stores the account metadata for the new account
        /// Checks if the provider supports anonymous authentication then stores the information
        /// in the datasource properties.
        /// </summary>
        public virtual void VerifyAndSetAccount(AccountMetadata accountMetadata, ObjectBlock notifyObserver)
        {
            var client = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, Context.DataSource);
            // Asks the provider metadata whether anonymous login is allowed. If that lookup fails,
            // verification still runs and the anonymous flag is left untouched.
            client.GetProviderMetadata(new ObjectBlock(m =>
            {
                var metadata = (ProviderMetadata)m;
                this.VerifyAndSetAccount(accountMetadata, metadata.IsAnonymousAuthenticationSupported, notifyObserver);
            }), new ObjectBlock(e =>
            {
                // handle error, kick off the normal flow
                this.VerifyAndSetAccount(accountMetadata, false, notifyObserver);
            }));
        }
        /// <summary>
        /// Verifies the connection first and stores nothing until that succeeds, so a failed check
        /// leaves AccountMetadata, the anonymous flag and the saved assignment unchanged.
        /// </summary>
        private void VerifyAndSetAccount(AccountMetadata accountMetadata, bool supportsAnonymousAuth, ObjectBlock notifyObserver)
        {
            _accountManager.VerifyConnection(Context.DataSource, this.DashboardId, accountMetadata,
                    successHandler: new ExecutionBlock(() =>
                    {
                        // we don't want to save credentials until we verify them
                        AccountMetadata = accountMetadata;

                        if (supportsAnonymousAuth)
                        {
                            // check for the datasource anonymous connection flag
                            if (AccountMetadata is EmptyAccountMetadata)
                            {
                                Context.DataSource.Properties.SetObjectValue(EngineConstants.UseAnonymousAuthentication, true);
                            }
                            else if (Context.DataSource.Properties.ContainsKey(EngineConstants.UseAnonymousAuthentication))
                            {
                                Context.DataSource.Properties.SetObjectValue(EngineConstants.UseAnonymousAuthentication, false);
                            }
                        }
                        // With SkipAssignment the observer is told of success without writing to
                        // the assignment storage.
                        if (!SkipAssignment)
                        {
                            _accountManager.SetAssignment(accountMetadata.Id, Context.DataSource, CreateSuccessHandler(notifyObserver), CreateErrorHandler(notifyObserver));
                        }
                        else
                        {
                            CreateSuccessHandler(notifyObserver)();
                        }
                    }), errorHandler: CreateDataLayerErrorHandler(notifyObserver));
        }

        /// <summary>
        /// Validates the connection--not to be confused with _dataSource.ValidateConnection()!
        /// This retrieves the test value and pushing it over to the encrypted storage.
        /// </summary>
        /// <param name="accountMetadata">Account metadata.</param>
        /// <param name="successHandler">Success handler.</param>
        /// <param name="errorHandler">Error handler.</param>
        public virtual void VerifyConnection(AccountMetadata accountMetadata, ExecutionBlock successHandler, DataLayerErrorBlock errorHandler)
        {
            _accountManager.VerifyConnection(Context.DataSource, this.DashboardId, accountMetadata, successHandler, errorHandler);
        }

        /// <summary>
        /// Validates the Data Source using credentials passed in.
        /// This retrieves the test value and pushing it over to the encrypted storage.
        /// </summary>
        /// <param name="accountMetadata">Account metadata.</param>
        /// <param name="successHandler">Success handler.</param>
        /// <param name="errorHandler">Error handler.</param>
        public virtual void VerifyDataSource(AccountMetadata accountMetadata, ExecutionBlock successHandler, DataLayerErrorBlock errorHandler)
        {
            _accountManager.VerifyDataSource(Context.DataSource, this.DashboardId, accountMetadata, successHandler, errorHandler);
        }

        public virtual void SetAccount(AccountMetadata accountMetadata, ObjectBlock notifyObserver)
        {
            // The account is set before the assignment is saved, so it stays set even when the
            // save reports an error.
            this.AccountMetadata = accountMetadata;

            _accountManager.SetAssignment(accountMetadata.Id, Context.DataSource, CreateSuccessHandler(notifyObserver), CreateErrorHandler(notifyObserver));
        }

        public void GetAccountsMetadata(ObjectBlock notifyObserver)
        {
            EmptyAccountMetadata emptyAccount = new EmptyAccountMetadata();
            _accountManager.GetAccounts(new ObjectBlock((object r) =>
            {
                CPList newList = (CPList)r;
                // The anonymous account is always placed first, ahead of the accounts the manager
                // returns.
                newList.Insert(0, emptyAccount);
                ReportSuccess(notifyObserver, newList);
            }), errorHandler: CreateErrorHandler(notifyObserver));
        }

        public void DeleteAccount(AccountMetadata accountMetadata, ObjectBlock notifyObserver)
        {
            _accountManager.DeleteAccount(accountMetadata, successHandler: CreateSuccessHandler(notifyObserver), errorHandler: CreateErrorHandler(notifyObserver));
        }
    }
    #endregion

    /// <summary>
    /// Model class for scenarios where apps directly interact with the OAuth APIs
    /// on the EMServer
    /// </summary>
    public class SelectOAuthCredentials : SelectCredentialsForDatasource
    {
        public CloudProviderType CloudProviderType { get; private set; }

        /// <summary>
        /// No account manager is passed, so any base method that uses _accountManager and is not
        /// overridden here would fail on a null reference.
        /// </summary>
        public SelectOAuthCredentials(string contextId, BaseDataSource datasource, CloudProviderType cloudProviderType) : base(contextId, datasource, accountManager: null)
        {
            this.CloudProviderType = cloudProviderType;
        }

        #region SelectCredentialsForDatasource overrides
        /// <summary>
        /// Skips verification and storage entirely; the chosen account is only kept on the model
        /// and reported as a success.
        /// </summary>
        public override void VerifyAndSetAccount(AccountMetadata accountMetadata, ObjectBlock notifyObserver)
        {
            AccountMetadata = accountMetadata;
            ReportSuccess(notifyObserver);
        }

        public override void SetAccount(AccountMetadata accountMetadata, ObjectBlock notifyObserver)
        {
            AccountMetadata = accountMetadata;
            ReportSuccess(notifyObserver);
        }
        #endregion


    }
}
