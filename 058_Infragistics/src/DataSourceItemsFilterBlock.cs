using System; using Infragistics;using Infragistics.ReportPlus.Derivatives;using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics {
	
	/// <summary>
	/// Optional filter logic indicating whether a given data source and data source item 
	/// should appear in the first step of the data source configuration wizard step.
	/// @param dataSource The underlying data source parent to dataSourceItem.
	/// @param resourceDataSource The meta data source beyond dataSource. Null if meta data source is not present. Primarily used for item sources binding.
	/// @param dataSourceItem DataSourceItem under evaluation for display.
	/// </summary>
	[DontTranslate]
	public delegate bool DataSourceItemsFilterBlock(BaseDataSource dataSource, BaseDataSource resourceDataSource, BaseDataSourceItem dataSourceItem);

}
