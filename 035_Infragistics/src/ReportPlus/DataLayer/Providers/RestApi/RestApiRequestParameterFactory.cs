/*
 * Contract for building a REST request parameter from a JSON dictionary.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface RestApiRequestParameterFactory
	{
		RestApiRequestParameter RestApiRequestParameter(Dictionary<string, object> json);
	}
}
