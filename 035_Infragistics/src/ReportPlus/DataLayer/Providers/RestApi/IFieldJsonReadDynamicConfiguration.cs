/*
 * Extends the JSON factory contract with per-field settings that may also depend on the current
 * REST execution.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface IFieldJsonReadDynamicConfiguration : IConfigurationObjectFactory
	{
		Dictionary<string, object> Configuration(RestApiProviderField field, RestApiExecution rae);
	}
}
