/*
 * Resolves service interfaces to adapter implementations bound to one data-layer context and one
 * request context. ServiceLocatorFactory builds a locator for each pair of contexts it is given.
 * GetService then creates a new adapter for each request and caches nothing.
 */
using Infragistics.Reveal.Core;
using System;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.Reveal.ServiceLocator
{
    internal class ServiceLocator : IServiceLocator
    {
        readonly IDataLayerContext dataLayerContext;
        readonly IDataLayerRequestContext requestContext;

        public ServiceLocator(IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
        {
            this.dataLayerContext = dataLayerContext;
            this.requestContext = requestContext;
        }

        /// <summary>
        /// Compares the requested Type by exact equality, so a base or derived interface does not
        /// match. DefaultRequestAttributes is the one adapter built from requestContext alone.
        /// </summary>
        public object GetService(Type aType)
        {
            if (aType == typeof(Http.IHttpJsonDataClient))
            {
                return new Infragistics.Reveal.E2Adapter.Http.DefaultHttpJsonDataClient(dataLayerContext, requestContext);
            }
            else if (aType == typeof(Http.IHttpClient))
            {
                return new Infragistics.Reveal.E2Adapter.Http.DefaultHttpClient(dataLayerContext, requestContext);
            }
            else if (aType == typeof(Infragistics.Reveal.Core.ICredentialsResolver))
            {
                return new Infragistics.Reveal.E2Adapter.DefaultCredentialsResolver(dataLayerContext, requestContext);
            }
            else if (aType == typeof(Infragistics.Reveal.Core.IRequestAttributes))
            {
                return new Infragistics.Reveal.E2Adapter.DefaultRequestAttributes(requestContext);
            }
            // Any unrecognized type, including null, fails with an exception instead of returning
            // null, so callers cannot probe for optional services.
            throw new Exception("No service for " + aType);
        }
    }

    internal class ServiceLocatorFactory : Infragistics.Reveal.E2Adapter.IServiceLocatorFactory
    {
        public IServiceLocator Create(IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
        {
            return new ServiceLocator(dataLayerContext, requestContext);
        }
    }
}
