/*
 * Plugs OData into the base metadata provider. It supplies the provider id, and for entity listing
 * it passes the data source's "Url" property to an ODataMetadataParser.
 */
using System;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	public class ODataMetadataProvider : ODataBaseMetadataProvider
	{
		public const string ProviderId = "ODATAPROVIDER";

		protected override string GetProviderId()
		{
			return ODataMetadataProvider.ProviderId;
		}

		protected override string GetMainProviderIcon()
		{
			return null;
		}

		protected override TaskHandle GetAllEntities(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, RequestCacheSettings cacheSettings, MetadataItem metadataItem, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			string url = (String)ds.Properties.GetObjectValue("Url");

			ODataMetadataParser parser = new ODataMetadataParser();

			TaskHandle th = new TaskHandle();

			// The handle created here is given to the parser and returned to the caller; results
			// arrive through handler or errorHandler.
			parser.GetMetadata(context, requestContext, ds, cacheSettings, url, th, delegate(object value)
			{
				handler(value);
			}, errorHandler);

			return th;
		}
	}
}
