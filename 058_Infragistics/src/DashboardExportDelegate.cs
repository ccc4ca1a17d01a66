/*
 * Wraps another dashboard view delegate for exporting a dashboard, so the view renders without
 * editing, menus or interaction. Only the category grouping separator, default visualization,
 * description and global-filter visibility, and series colors are taken from the wrapped delegate.
 * Every other query answers false, null, an empty string or Unset, every notification or action is
 * a no-op, and IsInExportMode alone reports true. Because the forwarded members read the wrapped
 * delegate at each call, changes to its settings show up in later exports.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics {
    public class DashboardExportDelegate : DashboardViewDelegate, BaseDashboardViewDelegate {
        /// <summary>
        /// The delegate consulted by the forwarded members; it is set once in the constructor and
        /// never replaced.
        /// </summary>
        private readonly DashboardViewDelegate _dshDelegate;
        /// <summary>
        /// Returns null, so an export view gets no assets from this delegate.
        /// </summary>
        public object Assets { get { return null; } }
        /// <summary>
        /// Forwarded, so exported category labels are grouped with the same separator as the live
        /// view.
        /// </summary>
        public string CategoryGroupingSeparator { get { return _dshDelegate.CategoryGroupingSeparator; } }
        /// <summary>
        /// Forwarded so that widgets without an explicit visualization pick the same default as the
        /// wrapped delegate.
        /// </summary>
        public VisualizationType DefaultVisualization { get { return _dshDelegate.DefaultVisualization; } }
        public string DefaultCustomVisualization { get { return null; } }
        public bool CanAddDataSources { get { return false; } }

        /// <summary>
        /// The wrapped delegate is stored as given and only read later, by the forwarding members.
        /// </summary>
        public DashboardExportDelegate(DashboardViewDelegate dshDelegate) {
            _dshDelegate = dshDelegate;
        }

        /// <summary>
        /// From here on, void members do nothing and Can* members return false, so no edit, add,
        /// delete, copy or configure path is offered during export.
        /// </summary>
        public void AddWidgetTriggered() { }
        public bool CanAddCalculatedFields() { return false; }
        public bool CanAddDashboardFilter() { return false; }
        public bool CanAddDateFilter() { return false; }
        public bool CanAddPostCalculatedFields() { return false; }
        public bool CanConfigureDataSource(string provider) { return false; }
        public bool CanConfigureTileProvider() { return false; }
        public bool CanCopyVisualization() { return false; }
        public bool CanCustomizeWidgetBackgroundColor() { return false; }
        public bool CanDashboardViewAddVisualization() { return false; }
        public bool CanDashboardViewEditDashboard() { return false; }
        public bool CanDeleteVisualization() { return false; }
        public bool CanDuplicateVisualization() { return false; }
        public bool CanExportVisualizationToDocument() { return false; }
        public bool CanMaximizeVisualization() { return false; }
        public bool CanSaveAs() { return false; }
        public void CloseDashboardView() { }
        public void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback) { }
        public bool CreatedFromFile() { return false; }
        public bool CrossFilteringEnabled() { return false; }
        /// <summary>
        /// Forwarded, so descriptions appear in an export only if the wrapped delegate shows them.
        /// </summary>
        public bool ShowDescription() {
            return _dshDelegate.ShowDescription();
        }
        public bool CrosshairsEnabled() { return false; }
        public void DashboardFiltersUpdated(CPList filters) { }

        public void DashboardViewSaveDashboard(DashboardView dashboardView, IDashboardDocument dashboard, bool saveAs) { }
        public void DataReceived() { }
        public void EnterEditMode() { }
        public void ExitEditMode() { }
        public void ExportVisualizationToDocument(Widget widget) { }
        /// <summary>
        /// Returns null for the widget.
        /// </summary>
        public Widget FieldsInitializing(IDashboardDocument dashboard, Widget widget) { return null; }
        /// <summary>
        /// Forwarded with all arguments unchanged, so series in the export get the same colors as
        /// in the live view.
        /// </summary>
        public Color GetColorForSeries(Widget widget, Color defaultColor, string fieldName, string categoryName) { 
            return _dshDelegate.GetColorForSeries(widget, defaultColor, fieldName, categoryName);
        }
        public CPList GetCustomVisualizations() { return null; }
        public void GetLinkedDashboard(string dashboardId, ObjectBlock callback) { }
        /// <summary>
        /// The map imagery members return an empty token, a null URL and Unset, so no imagery
        /// provider settings come from this delegate.
        /// </summary>
        public string GetMapImageryProviderToken() { return ""; }
        public MapImageryType GetMapImageryType() { return MapImageryType.Unset; }
        public string GetMapImageryUrl() { return null; }
        public string GetTileProviderConfigurationMessage() { return null; }
        public bool HoverTooltipsEnabled() { return false; }
        public bool IsDashboardLinkingEditorEnabled() { return false; }
        /// <summary>
        /// Returns true because this delegate is used for exporting; callers that test export
        /// mode through it will see export behavior.
        /// </summary>
        public bool IsInExportMode() { return true; }
        public bool IsMinimizeEnabled() { return false; }
        public bool IsPreviewDataInEditorEnabled() { return false; }
        public bool IsTileProviderConfigured() { return false; }
        public void MaximizedWidgetChanged() { }
        /// <summary>
        /// Returns null for the menu items.
        /// </summary>
        public CPList MenuOpening(string contextId, Widget widget, CPList items, string itemLocation, bool isInEditMode) { return null; }
        public void PromptForUnsavedChanges(DashboardView dashboardView, IDashboardDocument dashboard) { }
        public void ReleaseLinkedDashboard(string dashboardId) { }
        public bool ShowChangeDataSource() { return false; }
        public bool ShowChangeTheme() { return false; }
        public bool ShowChangeVisualization() { return false; }
        public bool ShowDashboardHeader() { return false; }
        public void ShowDashboardSelector(CPView cell, ObjectBlock callback) { }
        public bool ShowDataBlending() { return false; }
        public bool ShowEditDataSource() { return false; }
        public bool ShowExportImage() { return false; }
        public bool ShowExportToExcel() { return false; }
        public bool ShowExportToPDF() { return false; }
        public bool ShowExportToPowerPoint() { return false; }

        /// <summary>
        /// Forwarded, so global filters are shown in the export exactly when the wrapped delegate
        /// shows them.
        /// </summary>
        public bool ShowGlobalFilters() {
            return _dshDelegate.ShowGlobalFilters();
        }
        /// <summary>
        /// The remaining Show* members return false, hiding interaction, menu, refresh and export
        /// controls in the rendered output.
        /// </summary>
        public bool ShowInteractions() { return false; }
        public bool ShowMachineLearningModelsIntegration() { return false; }
        public bool ShowMenu() { return false; }
        public bool ShowRefresh() { return false; }
        public bool ShowStatisticalFunctions() { return false; }
        public void UpdateCustomVisualizations(CPList jsonCustomVisualizations) { }
        public void ViewTriggeredExportDashboardData(CPView view, RPExportDashboardObject dashboardData) { }
        public void ViewTriggeredExportImage(CPView view, BitmapSource image, string title, double width, double height) { }
        /// <summary>
        /// The widget data and editor hooks return null.
        /// </summary>
        public WidgetErrorState WidgetDataRequesting(Widget widget) { return null; }
        public void WidgetEditorClosed(bool isNewWidget, Widget widget, bool saved) { }
        public WidgetEditorClosingAction WidgetEditorClosing(bool isNewWidget, Widget widget) { return null; }
        public void WidgetEditorOpened(bool isNewWidget, Widget widget) { }
        public WidgetEditorOpeningAction WidgetEditorOpening(bool isNewWidget, Widget widget) { return null; }
        /// <summary>
        /// This FieldsInitializing overload takes the native field list and data source item,
        /// returns nothing and leaves its arguments unchanged.
        /// </summary>
        public void FieldsInitializing(List<Field> nativeFieldList, IDashboardDocument dashboard, BaseDataSourceItem dataSourceItem) {}
    }
}
