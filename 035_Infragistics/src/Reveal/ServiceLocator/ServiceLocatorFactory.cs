/*
 * Builds a new service locator on each call and registers default implementations for JSON data
 * loading, plain HTTP, credentials and request attributes. All but the request attributes service
 * receive both contexts.
 */
using Infragistics.Reveal.Core;
using Infragistics.Reveal.E2Adapter;
using Infragistics.Reveal.E2Adapter.Http;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.Reveal.ServiceLocator
{
	public class ServiceLocatorFactory : IServiceLocatorFactory
	{
		public IServiceLocator Create(IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
		{
			ServiceLocator serviceLocator = new ServiceLocator();
			Initialize(serviceLocator, dataLayerContext, requestContext);
			return serviceLocator;
		}

		void Initialize(ServiceLocator serviceLocator, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
		{
			// Each service is registered under its interface type rather than its concrete class.
			serviceLocator.AddService(typeof(Infragistics.Reveal.Http.IHttpJsonDataClient), new DefaultHttpJsonDataClient(dataLayerContext, requestContext));
			serviceLocator.AddService(typeof(Infragistics.Reveal.Http.IHttpClient), new DefaultHttpClient(dataLayerContext, requestContext));
			serviceLocator.AddService(typeof(ICredentialsResolver), new DefaultCredentialsResolver(dataLayerContext, requestContext));
			serviceLocator.AddService(typeof(IRequestAttributes), new DefaultRequestAttributes(requestContext));
		}
	}
}
