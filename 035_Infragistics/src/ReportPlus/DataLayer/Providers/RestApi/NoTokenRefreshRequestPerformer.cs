/*
 * Writes the token's access token into the configuration's Authorization header as a bearer value,
 * then calls the base performer with null token state.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public class NoTokenRefreshRequestPerformer : RestApiRequestPerformer
	{
		public override void PerformApiRequest(RestApiExecution raex, TokenState tokenState, ObjectBlock handler, CloudErrorBlock errorHandler, TaskHandle th)
		{
			if (tokenState != null)
			{
				raex.BuildUrlContext.Configuration.ServiceHeaders["Authorization"] = "Bearer " + tokenState.Token.GetAccessToken();
			}

			base.PerformApiRequest(raex, null, handler, errorHandler, th);
		}
	}
}
