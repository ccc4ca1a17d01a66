/*
 * Serves metadata for a REST API data source whose secondary sources can be browsed before any
 * data is read. GetRoot checks the data source's properties for the key held in Configuration to
 * decide whether the source is still a container or already names one secondary source.
 * GetChildren fetches the hierarchy through the connector built in the constructor and turns each
 * returned row into a child item. Each item passes through the IsValidChildren filter, and load
 * errors are routed through InterceptError. Without a hierarchy, both calls fall back to the base
 * provider.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using Infragistics;
using Infragistics.CPRuntime;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi {
	public class RestApiConfigurableMetadataProvider : RestApiMetadataProvider
	{
		readonly string _providerId;
		protected Configuration Configuration
		{
			get;
			set;
		}
		protected RestApiConnector Connector
		{
			get;
			set;
		}

		public RestApiConfigurableMetadataProvider(string providerId, Configuration configuration)
		{
			Configuration = configuration;
			Connector = new RestApiConnector(Configuration.HierarchyConfiguration);
			_providerId = providerId;
		}

		protected sealed override string GetProviderId()
		{
			return _providerId;
		}

		public override ProviderMetadata GetProviderMetadata(IDataLayerContext context)
		{
			ProviderMetadata providerMetadata = base.GetProviderMetadata(context);
			// Marks the provider as OAuth based, on top of whatever the base metadata reports.
			providerMetadata.IsOAuthBased = true;
			return providerMetadata;
		}

		public override MetadataItem GetRoot(IDataLayerContext context, MetadataProviderRootRequest request)
		{
			if (Configuration.HasHierarchy)
			{
				var ds = request.DataSource;
				var item = new MetadataItem
				{
					DataSource = ds,
					Id = ds.Id,
					ItemType = "METADATA-ITEM-TYPE-DATASOURCE"
				};

				// A data source that already carries the secondary id is a leaf, and its item gets
				// a DataSourceItem titled with the display name. Otherwise it stays a container,
				// so GetChildren lists the secondary sources.
				if (ds.Properties.ContainsKey(Configuration.SecondaryDataSourceIdProperty)) {
					var subtitle = (string)ds.Properties.GetObjectValue(EngineConstants.DisplayNamePropertyName);
					item.DataSourceItem = DataSourceItem(subtitle, (string)ds.Properties.GetObjectValue(Configuration.SecondaryDataSourceIdProperty), item.Id, ds.Properties);
					item.DisplayName = item.DataSourceItem.Title;
				} else {
					item.IsContainer = true;
				}

				return item;
			}

			return base.GetRoot(context, request);
		}

		DataSourceItem DataSourceItem(string subTitle, string identifier, string dsId, NativeTypedDictionary properties) {
			DataSourceItem item = new DataSourceItem();
			item.Id = identifier;
			item.DataSourceId = dsId;
			// When IsXmlaPretender is set, the item reports no tabular data; Title and Subtitle
			// both take the passed display text.
			item.HasTabularData = !Configuration.IsXmlaPretender;
			item.Subtitle = subTitle;
			item.Title = subTitle;

			item.Properties = CloneUtils.CloneDictionary(properties);

			return item;
		}

		public override TaskHandle GetChildren(IDataLayerContext context, MetadataProviderChildrenRequest request, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			if (Configuration.HasHierarchy) {
				var loader = new InMemoryDataLoader();
				return Connector.LoadData(context, request.Context, Configuration.HierarchyConfiguration.AllFieldNames(), null, request.DataSource, null, loader, delegate() {
					// Rows are read only after the connector reports that the load has finished.
					// Errors from this read go straight to errorHandler, not through
					// InterceptError.
					loader.GetDataset().GetTabularData(context, request.Context, 0, delegate(InMemoryDataTable table) {
						List<MetadataItem> items = new List<MetadataItem>();
						for (int i = 0; i < table.RowCount; i++)
						{
							var item = new MetadataItem();
							item.DataSource = request.DataSource;
							// Column 1 gives the display name and column 0 gives the id. The id is
							// cast to string, so that column must hold strings or nulls, and it is
							// stored under the same property key that GetRoot checks.
							item.DisplayName = NativeDataLayerUtility.CellValueToString(table.GetDataColumn(1).GetObjectValue(i));
							string id = (string)table.GetDataColumn(0).GetObjectValue(i);
							item.Properties.SetObjectValue(Configuration.SecondaryDataSourceIdProperty, id);

							// Columns from index 2 onward are copied into the item's properties
							// under their column names; for example, a third column named region
							// becomes property region.
							for (int j = 2; j < table.DataColumns.Count; j++)
							{
								var dataColumn = table.GetDataColumn(j);
								item.Properties.SetObjectValue(dataColumn.name, (object)dataColumn.GetObjectValue(i));
							}

							item.DataSourceItem = DataSourceItem(item.DisplayName, id, request.DataSource.Id, item.Properties);
							item.Id = id;
							if (IsValidChildren(item))
								items.Add(item);
						}

						handler(items);
					}, errorHandler);
				}, delegate(ReportPlusError e) {
					InterceptError(e, errorHandler);
				});
			}

			return base.GetChildren(context, request, handler, errorHandler);
		}

		protected virtual bool IsValidChildren(MetadataItem mi) {
			return true;
		}

		protected virtual void InterceptError(ReportPlusError e, DataLayerErrorBlock errorHandler) {
			errorHandler(e);
		}
	}
}
