/*
 * Supplies authentication info for a data source by delegating to the data layer's provider
 * helper, using the context and request context given at construction. The helper's authenticated
 * callback is adapted to the resolver's simpler success handler: it forwards the info and returns
 * a new TaskHandle. Errors go straight to the caller's error handler.
 */
using Infragistics.Reveal.Core;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Api.Telemetry;
using Infragistics.ReportPlus.DataLayer.Client.Connectors;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Json;
using Infragistics.ReportPlus.DataLayer.Providers;
using Infragistics.ReportPlus.DataLayer.Api.Json;
using Infragistics.ReportPlus.DataLayer.Providers.Db;
using Infragistics.ReportPlus.DataLayer.Providers.Db.Connectors;

namespace Infragistics.Reveal.E2Adapter {
    public class DefaultCredentialsResolver : ICredentialsResolver {
        private readonly IDataLayerContext dataLayerContext;
        private readonly IDataLayerRequestContext dataLayerRequestContext;

        public DefaultCredentialsResolver(IDataLayerContext dataLayerContext,
            IDataLayerRequestContext dataLayerRequestContext)
        {
            this.dataLayerContext = dataLayerContext;
            this.dataLayerRequestContext = dataLayerRequestContext;
        }
        
        public TaskHandle ResolveCredentials(BaseDataSource dataSource, DataLayerAuthenticationInfoSuccessBlock handler,
            DataLayerErrorBlock errorHandler)
        {
            // The false argument is passed unchanged to RunWithAuthenticationInfo, and the
            // TaskHandle returned here is the one from that helper, not the one created inside the
            // callback.
            return ProvidersHelper.RunWithAuthenticationInfo(dataLayerContext, dataLayerRequestContext, dataSource, false,
                new DataLayerAuthenticatedSuccessBlock((AuthenticationInfo info) =>
                {
                    handler.Invoke(info);
                    // The callback type must return a handle, so a new TaskHandle is returned
                    // after the handler has run.
                    return new TaskHandle();
                }),
                errorHandler);
        }
    }
}
