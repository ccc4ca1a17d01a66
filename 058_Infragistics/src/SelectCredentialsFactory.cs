namespace Infragistics
{
    /// <summary>
    /// Factory for Credentials type.
    /// </summary>
    public class SelectCredentialsFactory
    {
        private IAccountManager _accountManager;
        private string _contextId;

        public SelectCredentialsFactory(string contextId,IAccountManager accountManager)
        {
            _contextId = contextId;
            _accountManager = accountManager;
        }

        public string ContextId => _contextId;
        /// <summary>
        /// Create a credentials selection model based on the given datasource.
        /// </summary>
        /// <param name="datasource">The BaseDataSource for which the SelectCredentialsModel must be created</param>
        public SelectCredentialsForDatasource CreateModel(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource)
        {
            // The provider type decides which model is built; it is resolved with this factory's
            // context id.
            CloudProviderType cloudProviderType = RPDatasourceHelper.GetCloudProviderType(this.ContextId, datasource.Provider, datasource);
            switch (cloudProviderType)
            {
                // These three provider types get the account-manager based model; every other
                // type, including unknown ones, falls to the OAuth model, which gets no account
                // manager.
                case CloudProviderType.windowsAzureMobileServices:
                case CloudProviderType.RestWebService:
                case CloudProviderType.GraphQL:
                    return new SelectCredentialsForDatasource(ContextId, datasource, _accountManager);
                default:
                    return new SelectOAuthCredentials(this.ContextId, datasource, cloudProviderType);
            }
        }
    }
}
