using System.Linq;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    /// <summary>
    /// Callbacks from the widget editor to its host for updates, undo and redo, data loading,
    /// schema and editor options.
    /// </summary>
    public interface WidgetEditorDelegate
    {
        /// <summary>
        /// The hard reload flag asks for more than a redraw of the updated widget, so the host
        /// should reload its data.
        /// </summary>
        void NotifyWidgetUpdated(bool hardReload);
        void NotifyThemeUpdated();
        /// <summary>
        /// Changes made in the editor are registered as undo and redo blocks in a pair.
        /// </summary>
        void AddUndoRedoChange(ExecutionBlock undoAction, ExecutionBlock redoAction);
        WidgetWrapper GetWidgetProxy();
        /// <summary>
        /// ReloadWidgetData and CancelReloadData form a pair; a cancel only affects a reload that
        /// is still running.
        /// </summary>
        void ReloadWidgetData();
        void CancelReloadData();
        void RetrievingData();
        /// <summary>
        /// This method is invoked when data has been retrieved from the server.
        /// </summary>
        void ResourceReceived();

        /// <summary>
        /// Push out news of a data source schema change to the dash.
        /// </summary>
        void SchemaChanged();
        RPEditorXmlaSchema GetXmlaSchema();
        bool ShowStatisticalFunctions();
        bool CanAddCalculatedFields();
        bool CanAddPostCalculatedFields();
        /// <summary>
        /// Is this visualization type enabled in the current VisualizationTypeSelector view.
        /// </summary>
        /// <param name="uniqueIdentifier"> The unique identifier of the visualization the enabled state of which is being queried.</param>
        /// <returns>Whether that visualization type is enabled.</returns>
        bool IsVisualizationTypeEnabled(string uniqueIdentifier);
        CPList GetCustomVisualizationTypes();
        CPDictionary GetChartTypeConfigurations();
        RPChartTypeConfiguration GetChartTypeConfigurations(VisualizationType vizType, string title);
        /// <summary>
        /// The flag tells whether the dialog was opened from calculated fields, and the callback
        /// runs once the dialog finishes.
        /// </summary>
        void ShowServerSideAggregationDialog(CPViewBase relativeView, bool fromCalculatedFields, ExecutionBlock callback);
        /// <summary>
        /// Exactly one of Completed or Failed is expected to follow each Started, so the host can
        /// track requests in flight.
        /// </summary>
        void NotifyDataRequestStarted();
        void NotifyDataRequestCompleted();
        void NotifyDataRequestFailed();

        /// <summary>
        /// Callback to get the current editing provider metadata (for bigquery, etc.), include serverside aggregation dialog not supported.
        /// </summary>
        /// <returns>The editing provider metadata (for bigquery, etc.).</returns>
        ProviderMetadata GetProviderMetadata();
        void WidgetDrilledUp();
        void WidgetDrilledDown();
        void SettingsUpdatedByVisualization(Infragistics.ReportPlus.DashboardModel.VisualizationSettings settings);
        void SaveVisualizationBackup(Infragistics.ReportPlus.DashboardModel.Widget widget);
    }
}
