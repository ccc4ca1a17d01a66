/*
 * Declares two interfaces. DashboardLayoutViewDelegate extends BaseDashboardViewDelegate with
 * callbacks for editing, undo/redo, maximizing, image export, backups, access requests, menus and
 * global filters. IDashboardLayoutViewContainer pairs a DashboardLayoutView with a way to load a
 * dashboard document into it. Most members return void. Where a result is needed later, it comes
 * back through an ExecutionBlock or ObjectBlock parameter instead of a return value.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Pages;

namespace Infragistics
{
    public interface DashboardLayoutViewDelegate : BaseDashboardViewDelegate
    {
        CPViewBase GetRelativeViewForExporting();
        void EditingStateChanged();
        void EmptyStateChanged();
        bool ShouldPromptForUnsavedChanges();
        /// <summary>
        /// Returns nothing, so any outcome of the prompt has to reach the caller through the
        /// continuation block, which is passed with the view and dashboard in question.
        /// </summary>
        void PromptForUnsavedChanges(DashboardLayoutView view, IDashboardDocument dashboard, ExecutionBlock continuation);
        void UndoRedoChanged(bool canUndo, bool canRedo);
        void DashboardEditingStarted();
        void WidgetEditingStarted(Widget widget);
        void WidgetCopied(Widget widget);
        void WidgetUpdated(Widget widget);
        /// <summary>
        /// Receives both the target maximized state and whether to animate, plus an onComplete
        /// block for the caller's follow-up work once the change is done.
        /// </summary>
        void MaximizeStateChanging(bool isMaximized, bool animate, ExecutionBlock onComplete);
        /// <summary>
        /// The resolved item is handed back through continuationBlock, not returned, so resolution
        /// may finish after this call returns.
        /// </summary>
        void ResolveMetadataItem(string metadataId, ObjectBlock continuationBlock);
        void DashboardExportImageStarting();
        void DashboardExportImageFinished();
        void DashboardTitleAndDescriptionChanged(string title, string description);
        /// <summary>
        /// Backups are keyed by string ids: saving takes the Widget itself, while restoring and
        /// deleting take only dashboardId and widgetId, with the restored object delivered through
        /// callback.
        /// </summary>
        void StoreDashboardBackup(IDashboardDocument dashboard);
        void SaveVisualizationBackup(string dashboardId, Widget widget);
        void RestoreVisualizationBackup(string dashboardId, string widgetId, ObjectBlock callback);
        void DeleteVisualizationBackup(string dashboardId, string widgetId);
        void DashboardStateUpdated();
        void SendRequestAccess(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard);
        void SwapRequestAccessToResend(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard);
        void LoadDashboardForDiscardingChanges(ObjectBlock callback);
        void DashboardChangesDiscarded();
        bool HasConflictedDashboard();
        void EnterEditMode();
        void EndEditMode();
        void ApplyTheme(DashboardTheme theme);
        void SizeChangeTurnedOffAutoLayout();
        /// <summary>
        /// Returns an IDashboardLayoutViewContainer, which gives access to its own
        /// DashboardLayoutView and accepts a dashboard through SetDashboard.
        /// </summary>
        IDashboardLayoutViewContainer CreateExportView();
        /// <summary>
        /// Gets the current items plus context id, widget, location and edit-mode flag, and returns
        /// a CPList for the caller to use as the menu items.
        /// </summary>
        CPList MenuOpening(string contextId, Widget widget, CPList items, string itemLocation, bool isInEditMode);
        void ShowWidgetEditorView(CPViewBase view);
        void CloseWidgetEditorView();
        bool IsLandscapeModeRequired(double layoutHeight);
        void ViewUnloaded();
        /// <summary>
        /// Gets both the prior FilterInfoSnapshot and a list of new snapshots, so the change can be
        /// judged against its old state.
        /// </summary>
        void ApplyGlobalFilterChange(CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots);
        void WidgetAdded(Widget widget);
        void WidgetDeleted();
        void GlobalFiltersUpdatedWhileInViewMode();
        void WillDisplayWidgetView(WidgetWrapper widget, WidgetView widgetView);
    }

    public interface IDashboardLayoutViewContainer
    {
        DashboardLayoutView DashboardLayoutView { get; }
        void SetDashboard(IDashboardDocument document);
    }
}
