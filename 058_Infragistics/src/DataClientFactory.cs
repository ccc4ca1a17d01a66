/*
 * Picks the data client that serves a data source within a given context. The public DataClient
 * overloads reduce a widget wrapper, or a dashboard and widget, to a data source plus a context
 * id, and then one overload decides. When server side data sources are enabled it returns the
 * client found through the service locator. Otherwise sources that should use the server engine
 * get a remote client, and every other source, a null one included, gets a local client. Local and
 * remote clients are cached per context under separate keys, so repeated calls with the same
 * context id reuse one instance of each.
 */
using System;
using Infragistics;
using Infragistics.Reveal.DataLayer;
using Infragistics.Controls.DataContext;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;

namespace Infragistics
{
    public class DataClientFactory
    {
        static readonly string LocalClientManagerKey = "dataClientLocal";
        static readonly string RemoteClientManagerKey = "dataClientRemote";

        static IDataClient LocalDataClient(String contextId)
        {
            // A new client is built and registered only when the context has none under this key,
            // and the value returned by the registration is what the caller receives.
            IDataClient client = (IDataClient)CPContextManager.CheckForManager(contextId, LocalClientManagerKey);
            if (client == null)
                client = (IDataClient) CPContextManager.RegisterManagerForContext(contextId, LocalClientManagerKey, new DataClientLocal(contextId));

            return client;
        }

        static IDataClient RemoteDataClient(String contextId)
        {
            IDataClient client = (IDataClient)CPContextManager.CheckForManager(contextId, RemoteClientManagerKey);
            if (client == null)
                client = (IDataClient)CPContextManager.RegisterManagerForContext(contextId, RemoteClientManagerKey, new DataClientRemote(contextId));

            return client;
        }

        public static IDataClient DataClient(WidgetWrapper widgetWrapper)
        {
            return DataClient (widgetWrapper.MainDataSource, widgetWrapper.ContextId);
        }

        public static IDataClient DataClient(IDashboardDocument dashboard, Widget widget)
        {
            return DataClient(DashboardDocumentUtils.GetMainDataSource(dashboard, widget), dashboard.ContextId);
        }

        public static IDataClient DataClient(BaseDataSource ds, string contextId)
        {
            if (global::Reveal.Sdk.SdkUtility.ServerSideDataSourcesEnabled)
            {
                return (IDataClient)UIServiceLocator.Instance.GetService(typeof(IDataClient));
            }
            if (ds == null)
                return LocalDataClient(contextId);

            if (RPDatasourceHelper.DataSourceShouldUseServerEngine((BaseDataSource)ds))
            {
                return RemoteDataClient(contextId);
            }
            else
            {
                return LocalDataClient(contextId);
            }
        }
    }
}
