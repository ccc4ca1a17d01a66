/*
 * Exposes request-level attributes read from the data layer's request context.
 */
using Infragistics.Reveal.Core;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api.Common;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Json;
using Infragistics.ReportPlus.DataLayer.Providers.Db.Connectors;

namespace Infragistics.Reveal.E2Adapter {
    public class DefaultRequestAttributes : IRequestAttributes {
        private readonly IDataLayerRequestContext dataLayerRequestContext;

        public DefaultRequestAttributes(IDataLayerRequestContext dataLayerRequestContext)
        {
            this.dataLayerRequestContext = dataLayerRequestContext;
        }

        /// <summary>
        /// Returns the time zone only when the context is a RequestContext; any other
        /// implementation, or a null context, gives null instead of throwing.
        /// </summary>
        public string UserTimeZone => (dataLayerRequestContext as RequestContext)?.UserTimeZone;
    }
}
