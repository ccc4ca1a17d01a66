/*
 * Preparation hook applied to a REST execution; the pagination object is registered as one.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface IRestApiRequestPreparer
	{
		void Prepare(RestApiExecution execution);
	}
}
