/*
 * Contract for loading JSON data described by an HttpJsonDataLoadRequest, reporting through
 * success and error callbacks.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Core.Expressions.Lox;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.Reveal.Http
{
	public interface IHttpJsonDataClient
	{
		TaskHandle RequestData(HttpJsonDataLoadRequest loadRequest, IDataLoader dataLoader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler);
	}
}
