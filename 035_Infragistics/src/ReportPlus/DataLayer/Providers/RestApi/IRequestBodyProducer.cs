/*
 * Contract for producing a request body string from a URL build context.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public interface IRequestBodyProducer
	{
		string Body(BuildUrlContext raex);
	}
}
