/*
 * Declares the callback-based data contract. The methods of IDataClient take the inputs for one
 * request, a success callback and an error callback, and most of them return a TaskHandle for the
 * started request rather than the data itself. IDataClientFactory supplies an IDataClient from
 * either a data source or a WidgetWrapper, so callers obtain a client first and then issue
 * requests through it. The requests cover widget data, resources, widget creation, filter values
 * and schemas, XMLA cube metadata and deletion dependencies.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Each member hands its result to a delegate that the caller passes in. Most members take a
    /// DataLayerErrorBlock for errors, but GetDimensionElementPath, GetMeasures and
    /// GetDeletionDependencies take a plain ObjectBlock instead.
    /// </summary>
    public interface IDataClient
    {
        /// <summary>
        /// This returns void, unlike the loading members, so the caller gets no TaskHandle and
        /// learns the outcome only through notify or errorBlock.
        /// </summary>
        void GetCachedResourceDate(BaseDataSource ds, BaseDataSourceItem dsItem, 
            ObjectBlock notify, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock);

        // Retrieve Data

        Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadDataForWidget(
            WidgetWrapper proxy,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock notify,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock,
            int? maxRows);

        /// <summary>
        /// The overloads that take only a WidgetWrapper report through DataLayerSuccessBlock. The
        /// overloads that also take an IDashboardDocument report through
        /// DataLayerWidgetSuccessBlock.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadDataForWidget(
            WidgetWrapper proxy,
            bool refresh,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock notify,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock);

        /// <summary>
        /// maxRows is a nullable int, so this overload and the others accept null as well as a row
        /// count.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadDataForWidget(
            WidgetWrapper proxy,
            bool refresh,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock notify,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock,
            int? maxRows);

        /// <summary>
        /// This overload takes the Widget itself together with its dashboard, where the next
        /// overload takes a WidgetWrapper. Here maxRows comes before refresh, the reverse of the
        /// WidgetWrapper-only overloads.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadDataForWidget(
            IDashboardDocument dashboard,
            Widget widget,
            int? maxRows,
            bool refresh,
            Infragistics.ReportPlus.DataLayer.DataLayerWidgetSuccessBlock successBlock,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock);

        Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadDataForWidget(
            IDashboardDocument dashboard,
            WidgetWrapper proxy,
            int? maxRows,
            bool refresh,
            Infragistics.ReportPlus.DataLayer.DataLayerWidgetSuccessBlock successBlock,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock);

        /// <summary>
        /// This matches the dashboard overload of LoadDataForWidget, but it also receives an
        /// already loaded IDataTableResult as originalData. It reports through
        /// DataLayerHighlightedWidgetSuccessBlock, which is a callback type separate from the plain
        /// widget one.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle LoadDataWithHighlightForWidget(
            IDashboardDocument dashboard,
            WidgetWrapper proxy,
            int? maxRows,
            bool refresh,
            Infragistics.ReportPlus.DataLayer.IDataTableResult originalData,
            DataLayerHighlightedWidgetSuccessBlock successBlock,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock);

        /// <summary>
        /// It has the parameters of the first WidgetWrapper overload except maxRows, and it reports
        /// through the same DataLayerSuccessBlock.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle PreLoadDataForWidget(
            WidgetWrapper proxy,
            Infragistics.ReportPlus.DataLayer.DataLayerSuccessBlock notify,
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock);        

        // Resources
        void LoadResource(
            IDashboardDocument dashboard, Widget widget, bool refresh, 
            ObjectBlock notify, 
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorBlock);

        // Widgets
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle CreateWidget(
            IDashboardDocument dashboard, 
            BaseDataSourceItem dataSourceItem, 
            TabularDataSpec dataSpec, 
            int expiration, 
            ObjectBlock success, 
            Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock error);
        
        // --- Filter Items
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetGlobalFilterData(
            Infragistics.ReportPlus.DataLayer.GlobalFilterDataRequest request, ObjectBlock dataReady, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock dataError);

        /// <summary>
        /// forceRefresh travels with the dashboard and the data source item, and the schema arrives
        /// as an untyped object through dataReady.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetFilterSchema(IDashboardDocument db,
            BaseDataSourceItem dsItem, bool forceRefresh, ObjectBlock dataReady, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock dataError);

        /// <summary>
        /// isQuickFilter lets one member serve both quick filters and other field filters, while
        /// GetQuickFilterData below takes a request object instead.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetFilterFieldValues(
            Widget widget, IDashboardDocument dashboard, string fieldName, bool isQuickFilter, ObjectBlock dataReady, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock dataError);

        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetQuickFilterData(
            Infragistics.ReportPlus.DataLayer.QuickFilterDataRequest request, ObjectBlock dataReady, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock dataError);

        // --- XMLA Items

        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetCubeInfo(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, 
            System.Action<Infragistics.ReportPlus.DataLayer.Api.XmlaCubeInfo> handler, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler);

        /// <summary>
        /// From here on, the XMLA members take the data source, its item and a nullable
        /// schemaVersion. Lists come back through ListBlock and single results through ObjectBlock.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetDimensions(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, ListBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler);
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetHierarchies(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, string elementUniqueName, ListBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler);
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetSets(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, string elementUniqueName, ListBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler);
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetHierarchyLevels(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, string elementUniqueName, ListBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler);
        /// <summary>
        /// showLevels and showSets are separate flags, and the matches come back as one object
        /// rather than as a list.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle SearchDimensionElements(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, System.DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm, ObjectBlock success, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorHandler);
        /// <summary>
        /// This member takes an XmlaDimensionElement and reports errors through an ObjectBlock,
        /// unlike the XMLA members above it.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, System.DateTime? schemaVersion, XmlaDimensionElement element, ObjectBlock handler, ObjectBlock errorHandler);
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetMeasures(BaseDataSource ds, BaseDataSourceItem dsItem, System.DateTime? schemaVersion, ListBlock handler, ObjectBlock errorHandler);

        /// <summary>
        /// The element is identified by a name and a DashboardElementType, and its dependents
        /// arrive as a list through handler.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle GetDeletionDependencies(Widget widget, string name, Infragistics.ReportPlus.DataLayer.Api.DashboardElementType type, ListBlock handler, ObjectBlock errorHandler);
    }

    /// <summary>
    /// Its two overloads let a client be chosen from either a BaseDataSource or a WidgetWrapper.
    /// </summary>
    public interface IDataClientFactory 
    {
        IDataClient DataClient(BaseDataSource ds);
        IDataClient DataClient(WidgetWrapper ww);
    }
}
