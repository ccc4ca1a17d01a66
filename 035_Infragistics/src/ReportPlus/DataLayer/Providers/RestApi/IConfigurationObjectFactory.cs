/*
 * Contract for building a configuration object out of a parsed JSON dictionary.
 */
using System.Collections.Generic;

namespace  Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface IConfigurationObjectFactory
	{
		object Create(Dictionary<string, object> json);
	}
}
