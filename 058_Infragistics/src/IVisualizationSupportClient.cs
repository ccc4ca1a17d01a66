/*
 * Mirrors the callback members of IDataClient with Tasks. Widget creation, widget data, global and
 * quick filter values, schemas and XMLA metadata each return a Task of a typed result instead of
 * calling a success delegate.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Infragistics
{
    public interface IVisualizationSupportClient
    {
        /// <summary>
        /// Requests are bundled into request objects here, whereas IDataClient passes loose
        /// parameters.
        /// </summary>
        Task<Widget> CreateWidget(CreateWidgetRequest request);
        Task<IDataTableResult> GetDataForWidget(WidgetDataRequest request);
        Task<GlobalFilterValuesResult> GetGlobalFilterData(GlobalFilterDataRequest request);
        Task<List<Field>> GetSchema(ProviderSchemaRequest request);

        Task<ValuesResult> GetWidgetFieldValues(WidgetFieldDataRequest request);
        Task<ValuesResult> GetQuickFilterData(QuickFilterDataRequest request);

        /// <summary>
        /// Each XMLA member takes the data source, its item and a nullable schemaVersion.
        /// </summary>
        Task<List<XmlaDimension>> GetDimensions(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion);
        Task<List<XmlaHierarchy>> GetHierarchies(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName);
        Task<List<XmlaSet>> GetSets(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName);
        Task<List<XmlaHierarchyLevel>> GetHierarchyLevels(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, string elementUniqueName);
        /// <summary>
        /// Unlike the other XMLA members, the search returns a dictionary keyed by string rather
        /// than a typed list.
        /// </summary>
        Task<Dictionary<string, object>> SearchDimensionElements(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm);
        Task<List<XmlaDimensionElement>> GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element);
        Task<List<XmlaMeasure>> GetMeasures(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion);

        /// <summary>
        /// This is the only synchronous member: it returns its list directly rather than through a
        /// Task.
        /// </summary>
        List<object> GetDeletionDependencies(Widget widget, string name, DashboardElementType type);
    }
}
