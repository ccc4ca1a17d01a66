/*
 * Contract that turns one REST provider field into its aggregation expression string.
 */
using Infragistics.ReportPlus.DataLayer.Providers.RestApi;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface IRestApiAggregationExpressionBuilder
	{
		// Public methods:
		string AggregationExpression(RestApiProviderField providerField);
	}
}
