/*
 * Hands out one account manager per context and kind, local or remote. Each is registered with the
 * context manager the first time it is requested, and the registered instance is returned
 * afterwards. AccountManager picks remote only when the data source helper says the source should
 * use the server engine. The platform default always returns the local one.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Model;

namespace Infragistics
{
    public class ServiceNames
    {
        /// <summary>
        /// Registration and lookup both use these keys, so each key maps to a single manager within
        /// a context.
        /// </summary>
        public static readonly string AccountManagerRemote = "AccountManagerRemote";
        public static readonly string AccountManagerLocal = "AccountManagerLocal";
    }

    public class ServiceProvider
    {
        public static IAccountManager GetAccountManagerLocal(string contextId)
        {
            // Check-then-register: later calls for the same context return the first registered
            // instance instead of building a new one.
            var manager = (IAccountManager)CPContextManager.CheckForManager(contextId, ServiceNames.AccountManagerLocal);
            if (manager == null)
            {
                manager = (IAccountManager)CPContextManager.RegisterManagerForContext(contextId, ServiceNames.AccountManagerLocal, new AccountManagerLocal(contextId));
            }

            return manager;
        }

        /// <summary>
        /// Private, so within this class the remote manager is reached only through AccountManager.
        /// </summary>
        static IAccountManager GetAccountManagerRemote(string contextId)
        {
            var manager = (IAccountManager)CPContextManager.CheckForManager(contextId, ServiceNames.AccountManagerRemote);
            if (manager == null)
            {
                manager = (IAccountManager)CPContextManager.RegisterManagerForContext(contextId, ServiceNames.AccountManagerRemote, new AccountManagerRemote(contextId));
            }

            return manager;
        }

        public static IAccountManager AccountManager(string contextId, BaseDataSource ds)
        {
            // use local services by default
            if (!RPDatasourceHelper.DataSourceShouldUseServerEngine(ds))
            { 
                return GetAccountManagerLocal(contextId);
            }
            return GetAccountManagerRemote(contextId);
        }

        public static IAccountManager AccountManagerPlatformDefault(string contextId)
        {
            return GetAccountManagerLocal(contextId);
        }
    }
}
