/*
 * Converts stored OData data source models into SDK objects: either a data source or an item
 * wrapped around a newly built data source.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Reveal.Sdk.Data.OData
{
	public class ODataDataSourceFactory : IRVDataSourceFactory
	{
		public RVDashboardDataSource DataSourceFromModel(BaseDataSource modelDataSource)
		{
			RVODataDataSource dashboardDataSource = new RVODataDataSource(modelDataSource);
			return dashboardDataSource;
		}

		public RVDataSourceItem DataSourceItemFromModel(BaseDataSourceItem modelDataSourceItem, BaseDataSource modelDataSource, IRVResourceItem resourceItem)
		{
			// The resource item argument is unused; the item gets its own data source instance
			// built from the model.
			return new RVODataDataSourceItem(new RVODataDataSource(modelDataSource), modelDataSourceItem);
		}
	}
}
