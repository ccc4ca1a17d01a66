/*
 * SDK-side OData data source that copies the URL and two authentication flags out of the model's
 * property bag and writes them back when converted to a model. ProviderKey binds it to the OData
 * provider.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Reveal.Sdk.Data.OData
{
	public class RVODataDataSource : RVDashboardDataSource
	{
		public RVODataDataSource() : base()
		{

		}

		public RVODataDataSource(BaseDataSource modelDataSource) : base(modelDataSource)
		{
			Url = (string)modelDataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
			// Both flags default to false when the model lacks them.
			UseAnonymousAuthentication = modelDataSource.Properties.GetBoolValue(EngineConstants.UseAnonymousAuthentication, false);
			UsePreemptiveAuthentication = modelDataSource.Properties.GetBoolValue(EngineConstants.UsePreemptiveAuthentication, false);
		}

		public string Url { get; set; }
		public bool UseAnonymousAuthentication { get; set; }
		public bool UsePreemptiveAuthentication { get; set; }
		protected override string ProviderKey => ProviderKeys.ODataProviderKey;

		protected override BaseDataSource ToModelDataSource()
		{
			// The base conversion runs first, and these three properties are then written into the
			// property bag it returns.
			BaseDataSource modelDataSource = base.ToModelDataSource();

			modelDataSource.Properties.SetObjectValue(EngineConstants.UrlPropertyName, this.Url);
			modelDataSource.Properties.SetBoolValue(EngineConstants.UseAnonymousAuthentication, this.UseAnonymousAuthentication);
			modelDataSource.Properties.SetBoolValue(EngineConstants.UsePreemptiveAuthentication, this.UsePreemptiveAuthentication);

			return modelDataSource;
		}
	}
}
