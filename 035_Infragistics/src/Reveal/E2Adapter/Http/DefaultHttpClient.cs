/*
 * Sends HTTP requests on behalf of a data source, optionally first adding a bearer token taken
 * from the data source's authentication info. Failures go through
 * WebBasedProvidersUtility.HandleError to the caller's error handler, and the returned TaskHandle
 * lets callers cancel the request.
 */
using Infragistics.Reveal.Http;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.E2Adapter.Data;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.Reveal.Core;
using Infragistics.ReportPlus.DataLayer.Providers;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.Reveal.E2Adapter.Http
{
	public class DefaultHttpClient : IHttpClient
	{
		// Dependencies
		readonly IDataLayerContext dataLayerContext;
		readonly IDataLayerRequestContext dataLayerRequestContext;
		public DefaultHttpClient(IDataLayerContext dataLayerContext, IDataLayerRequestContext dataLayerRequestContext)
		{
			this.dataLayerContext = dataLayerContext;
			this.dataLayerRequestContext = dataLayerRequestContext;
		}

		public TaskHandle ExecuteAuthenticated(Request httpRequest, BaseDataSource dataSource, DataLayerErrorBlock errorHandler)
		{
			// The request is sent inside the authentication callback, and the handle from Execute
			// is passed back out.
			return ProvidersHelper.RunWithAuthenticationInfo(this.dataLayerContext, this.dataLayerRequestContext, dataSource, true, delegate (AuthenticationInfo authInfo)
			{
				var genericHttpRequest = httpRequest as GenericRequest;
				// Expects the auth info to be an AuthenticationToken and the request a
				// GenericRequest, as the header is added to the converted request.
				string token = ((AuthenticationToken)authInfo).TokenState.Token.GetAccessToken();
				genericHttpRequest.AddHeader("authorization", "Bearer " + token);
				return this.Execute(genericHttpRequest, dataSource, errorHandler);
			}, errorHandler);
		}

		public TaskHandle Execute(Request httpRequest, BaseDataSource dataSource, DataLayerErrorBlock errorHandler)
		{
			// Keeps the request's existing success and download blocks and replaces only the error
			// block.
			httpRequest.SetBlocks(httpRequest.SuccessBlock, delegate (RequestBase r, CloudError e)
			{
				WebBasedProvidersUtility.HandleError(e, dataSource.Id, errorHandler, null);
			}, httpRequest.DownloadBlock);
			
			httpRequest.Execute();

			// Cancelling the handle cancels the underlying request.
			return new TaskHandle(() => httpRequest.Cancel());
		}
	}
}
