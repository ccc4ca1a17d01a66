/*
 * Contract that gives a REST field's JSON read settings as a dictionary and builds configured
 * instances from JSON.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface IFieldJsonReadConfigurator
	{
		Dictionary<string, object> Configuration(RestApiProviderField field);

		IFieldJsonReadConfigurator Create(Dictionary<string, object> json);
	}
}
