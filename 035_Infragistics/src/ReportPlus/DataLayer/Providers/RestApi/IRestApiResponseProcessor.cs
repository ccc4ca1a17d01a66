/*
 * Hook that receives a REST execution so it can process the outcome.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface IRestApiResponseProcessor
	{
		void Process(RestApiExecution execution);
	}
}
