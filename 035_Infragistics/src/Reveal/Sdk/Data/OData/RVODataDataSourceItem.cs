/*
 * OData data source item that reads its URL, entity type and function name from a model item and
 * writes them back, always marking the model as tabular.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Reveal.Sdk.Data.OData
{
	public class RVODataDataSourceItem : RVDataSourceItem, IRVResourceItem
	{
		public RVODataDataSourceItem(RVODataDataSource dataSource) : base(dataSource)
		{

		}

		public RVODataDataSourceItem(RVODataDataSource dataSource, BaseDataSourceItem modelDataSourceItem) : base(dataSource, modelDataSourceItem)
		{
			// Each value is cast to string; this item URL is stored separately from the data
			// source's URL.
			Url = (string)modelDataSourceItem.Properties.GetObjectValue(EngineConstants.UrlPropertyName);

			EntityType = (string)modelDataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_EntityType);
			FunctionQName = (string)modelDataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_FunctionQName);
		}

		public string Url { get; set; }
		public string EntityType { get; set; }
		public string FunctionQName { get; set; }

		public override BaseDataSourceItem CreateModelDataSourceItem()
		{
			BaseDataSourceItem dataSourceItem = base.CreateModelDataSourceItem();
			// Flagged as tabular whichever entity type or function is set.
			dataSourceItem.HasTabularData = true;
			dataSourceItem.Properties.SetObjectValue(EngineConstants.UrlPropertyName, this.Url);

			// Entity type and function name are both written even when only one of them is set.
			dataSourceItem.Properties.SetObjectValue(SettingsConstants.OData_EntityType, this.EntityType);
			dataSourceItem.Properties.SetObjectValue(SettingsConstants.OData_FunctionQName, this.FunctionQName);

			return dataSourceItem;
		}
	}
}
