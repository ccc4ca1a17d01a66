using Reveal.Sdk;
using Reveal.UI.Controls;
using Infragistics.Controls.Interactions;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Reveal.Framework.Messages;
using Reveal.UI.Presentation;

namespace Infragistics
{
    /// <summary>
    /// The delegate that will be called to execute some UI-specific actions.
    /// </summary>
    public interface WidgetViewDelegate
    {
        /// <summary>
        /// Dashboard-level callbacks raised by a widget view, mostly about edits, filters, exports
        /// and the widget editor's lifecycle.
        /// </summary>
        Widget GetMaximizedWidget();
        void RefreshWidgets();
        void RefreshWidget(string widgetId);
        void UpdateScriptingWidgets();
        /// <summary>
        /// The overload without the flag leaves open whether highlighted filtering applies; callers
        /// that need it must use the two-argument form.
        /// </summary>
        void UpdateWidgetsData(CPList widgets);
        void UpdateWidgetsData(CPList widgets, bool isHighlightedFiltering);
        void WidgetPutInEditMode(Widget widget);
        void CrossFilterDeleted(Widget widget);
        void WidgetDeleted(Widget widget);
        void WidgetDuplicated(Widget widget);
        void ExportWidgetToDocument(Widget widget);
        void WidgetTitleChanged(Widget widget);
        void WidgetCopied(Widget widget);
        void WidgetUpdated(Widget widget);
        void WidgetClickedAtIndex(int index);
        void Minimize();
        void UpdateGlobalFilters();
        void UpdateDataSources(CPList dataSources);
        /// <summary>
        /// Undo and redo blocks are registered as a pair, so each redo should restore the state its
        /// undo reverses.
        /// </summary>
        void AddUndoRedoChange(ExecutionBlock undo, ExecutionBlock redo);
        /// <summary>
        /// The image is given with its own width and height, which the exporter can use instead of
        /// reading them from the bitmap.
        /// </summary>
        void WidgetViewTriggeredExportImage(WidgetView widgetView, System.Windows.Media.Imaging.BitmapSource image, string title, double width, double height);
        bool HasConflictedDashboard();
        /// <summary>
        /// Callback to request the user to authenticate in order to access visualization data.
        /// </summary>
        void RequestAccessSent();
        /// <summary>
        /// The Opening and Closing members return an action, so the host can influence what happens
        /// before the editor opens or closes.
        /// </summary>
        WidgetEditorOpeningAction WidgetEditorOpening(bool isNewWidget, Widget widget);
        void WidgetEditorOpened(bool isNewWidget, Widget widget);
        WidgetEditorClosingAction WidgetEditorClosing(bool isNewWidget, Widget widget);
        /// <summary>
        /// The saved flag lets the host tell a confirmed close from a cancelled one.
        /// </summary>
        void WidgetEditorClosed(bool isNewWidget, Widget widget, bool saved);
        /// <summary>
        /// Add, delete and update callbacks pass the filter with its index, so the host can match
        /// positions in its own filter list.
        /// </summary>
        void GlobalFilterAdded(GlobalFilter filter, int index);
        void GlobalFilterDeleted(GlobalFilter filter, int index);
        void GlobalFilterUpdated(GlobalFilter filter, int index);
        void ExportMaximizedWidgetToExcel();
        void ExportMaximizedWidgetToPDF();
        /// <summary>
        /// Send and Swap take the same parent, empty-state view and dashboard, so the host can
        /// replace the request button with a resend state in the same view.
        /// </summary>
        void SendRequestAccess(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard);
        void SwapRequestAccessToResend(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard);
        /// <summary>
        /// The host adds entries into the list it is given instead of returning a new one.
        /// </summary>
        void AddWidgetExtraMenuItems(CPList items, CPGridViewCellBase cell, IDashboardDocument dashboard);
        void SaveVisualizationBackup(Widget widget);
        void ShowWidgetEditorView(CPViewBase relativeView, CPViewBase view);
        void CloseWidgetEditorView();
        /// <summary>
        /// Executed when new fitlers are selected.
        /// </summary>
        void ApplyGlobalFilterChange(CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots);
        /// <summary>
        /// Executed when the global filters have been updated, typically after applying the filters.
        /// </summary>
        void GlobalFiltersUpdatedWhileInViewMode();
    }

    /// <summary>
    /// The delegate that allows clients of the widget view cutomize features.
    /// </summary>
    public interface WidgetViewFeaturesDelegate
    {
        /// <summary>
        /// Settings the widget view queries to decide which features, menus and exports to offer
        /// and which defaults to use.
        /// </summary>
        string CategoryGroupingSeparator { get; }
        VisualizationType DefaultVisualization { get; }
        string DefaultCustomVisualization { get; }
        bool ShowBreadcrumb { get; set; }
        bool ShowBreadcrumbDashboardTitle { get; set; }
        bool CanEdit();
        bool CanCopy();
        bool CanDuplicate();
        bool CanDeleteWidget();
        bool CanExportWidgetToDocument();
        bool ShowChangeVisualization();
        bool ShowStatisticalFunctions();
        bool IsMinimizeEnabled();
        bool ShowExportImage();
        bool ShowExportToExcel();
        bool ShowExportToPDF();
        bool ShowMenu();
        bool ShowRefresh();
        bool ShowChangeDataSource();
        bool ShowDataBlending();
        bool ShowMachineLearningModelsIntegration();
        bool HoverTooltipsEnabled();
        bool CrosshairsEnabled();
        bool CrossFilteringEnabled();
        bool CanAddCalculatedFields();
        bool CanAddPostCalculatedFields();
        /// <summary>
        /// Is this visualization type enabled in the current VisualizationTypeSelector view.
        /// </summary>
        /// <param name="uniqueIdentifier"> The unique identifier of the visualization the enabled state of which is being queried.</param>
        /// <returns>Whether that visualization type is enabled.</returns>
        bool IsVisualizationTypeEnabled(string uniqueIdentifier);
        MapImageryType GetMapImageryType();
        string GetMapImageryProviderToken();
        string GetMapImageryUrl();
        /// <summary>
        /// This method applies to web Dashboards only that need users to obtain their own access tokens. A native app Dashboard can contain any specific tile provider or configuration.
        /// </summary>
        bool CanConfigureTileProvider();
        bool IsTileProviderConfigured();
        string GetTileProviderConfigurationMessage();
        void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback);
        bool IsDashboardLinkingEditorEnabled();
        /// <summary>
        /// The linked dashboard is delivered asynchronously through the callback.
        /// </summary>
        void GetLinkedDashboard(string dashboardId, ObjectBlock callback);
        /// <summary>
        /// Paired with GetLinkedDashboard; the host is told when a dashboard it handed out is no
        /// longer needed.
        /// </summary>
        void ReleaseLinkedDashboard(string dashboardId);
        void ShowDashboardSelector(CPView view, ObjectBlock callback);
        bool ShowEditDataSource();
        bool CanAddDashboardFilter();
        bool CanAddDateFilter();
        bool CanConfigureDataSource(string provider);
        bool CanMaximizeVisualization();
        bool IsPreviewDataInEditorEnabled();
        bool CanCustomizeWidgetBackgroundColor();
        CPList GetCustomVisualizations();
        /// <summary>
        /// Two overloads share this name: one returns every configuration as a dictionary, the
        /// other looks one up by visualization type and title.
        /// </summary>
        CPDictionary GetChartTypeConfigurations();
        RPChartTypeConfiguration GetChartTypeConfigurations(VisualizationType vizType, string title);
        void UpdateCustomVisualizations(CPList jsonCustomVisualizations);
        System.Windows.Media.Color GetColorForSeries(Widget widget, System.Windows.Media.Color defaultColor, string fieldName, string categoryName);
        /// <summary>
        /// Unlike the widget delegate's MenuOpening, this overload also takes a context identifier
        /// so one host can serve several contexts.
        /// </summary>
        CPList MenuOpening(string contextId, Widget widget, CPList items, string itemLocation, bool isInEditMode);
        void SaveVisualizationBackup(Widget widget);
        DashboardWatermarkType WatermarkType { get; }
        CPList GetCustomVisualizationTypes();
    }
}
