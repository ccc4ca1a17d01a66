/*
 * Contract for sending HTTP requests for a data source, with or without authentication; each
 * returns a TaskHandle that the default client uses for cancellation.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal.Core;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.Reveal.Http
{
	public interface IHttpClient
	{
		TaskHandle ExecuteAuthenticated(Request httpRequest, BaseDataSource dataSource, DataLayerErrorBlock errorHandler);
		TaskHandle Execute(Request httpRequest, BaseDataSource dataSource, DataLayerErrorBlock errorHandler);
	}
}
