/*
 * Supplies default answers for a dashboard view's delegate, so a host subclass only has to provide
 * ContextId and AddWidgetTriggered. Most members return fixed flags, nulls or do nothing. Members
 * marked virtual can be overridden, while the others give the same answer for every subclass. The
 * export section opens a modal dialog whose controller is picked by export format. It keeps the
 * dashboard-data dialog's popup id in _exportPopupId and clears it when the popup manager reports
 * the dialog closed or when a subclass calls CloseExportPopup.
 */
using System;
using System.Windows.Media.Imaging;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public abstract class BaseDashboardViewDelegateImpl : BaseDashboardViewDelegate
    {
        /// <summary>
        /// Context key passed to every export controller and every popup-manager lookup below, so
        /// it must be usable before any export is triggered.
        /// </summary>
        protected abstract string ContextId { get; }
        public abstract void AddWidgetTriggered();

        /// <summary>
        /// Null unless overridden; handed to the PowerPoint and PDF export controllers, while the
        /// Excel controller is built without it.
        /// </summary>
        protected virtual string WorkspaceId
        {
            get
            {
                return null;
            }
        }
        //MAPPED FROM DashboardViewDelegate
        public string CategoryGroupingSeparator { get { return "/"; } }
        /// <summary>
        /// Capability flags: the non-virtual ones are fixed for all subclasses, the virtual ones
        /// may be changed per host; widget background color customization and export to document
        /// default to off.
        /// </summary>
        public bool CanAddCalculatedFields() { return true; }
        public virtual bool CanAddDashboardFilter() { return true; }
        public virtual bool CanAddDateFilter() { return true; }
        public bool CanAddPostCalculatedFields() { return true; }
        public bool CanConfigureDataSource(string provider) { return true; }
        public bool CanConfigureTileProvider() { return true; }
        public bool CanCopyVisualization() { return true; }
        public bool CanCustomizeWidgetBackgroundColor() { return false; }
        public virtual bool CanDashboardViewAddVisualization() { return true; }
        public virtual bool CanDashboardViewEditDashboard() { return true; }
        public virtual bool CanDuplicateVisualization() { return true; }
        public virtual bool CanDeleteVisualization() { return true; }
        public virtual bool CanExportVisualizationToDocument() { return false; }
        public bool CanMaximizeVisualization() { return true; }
        public bool CanSaveAs() { return true; }
        public virtual void CloseDashboardView() { }
        public virtual void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback) { }
        public virtual bool CreatedFromFile() { return false; }
        public virtual bool CrosshairsEnabled() { return true; }
        /// <summary>
        /// Cross filtering defaults to off, while crosshairs, hover tooltips and the description
        /// default to on.
        /// </summary>
        public virtual bool CrossFilteringEnabled() { return false; }
        public virtual bool ShowDescription() { return true; }
        public virtual void DashboardFiltersUpdated(CPList filters) { }
        public virtual void DataReceived() { }
        /// <summary>
        /// Leaves series colors unchanged by returning the supplied default color.
        /// </summary>
        public System.Windows.Media.Color GetColorForSeries(Widget widget, System.Windows.Media.Color defaultColor, string fieldName, string categoryName) { return defaultColor; }
        public virtual CPList GetCustomVisualizations() { return null; }
        /// <summary>
        /// Answers synchronously by passing null to the callback; a null callback makes this call
        /// throw NullReferenceException.
        /// </summary>
        public virtual void GetLinkedDashboard(string dashboardId, ObjectBlock callback) { callback(null); }
        public virtual string GetMapImageryProviderToken() { return null; }
        /// <summary>
        /// By default no imagery type, token or URL is reported.
        /// </summary>
        public virtual MapImageryType GetMapImageryType() { return MapImageryType.Unset; }
        public string GetMapImageryUrl() { return null; }
        public virtual string GetTileProviderConfigurationMessage() { return null; }
        public virtual bool HoverTooltipsEnabled() { return true; }
        public bool IsDashboardLinkingEditorEnabled() { return true; }
        public virtual bool IsInExportMode() { return false; }
        public bool IsMinimizeEnabled() { return true; }
        public bool IsPreviewDataInEditorEnabled() { return true; }
        public virtual bool IsTileProviderConfigured() { return false; }
        public virtual void MaximizedWidgetChanged() { }
        public virtual void ReleaseLinkedDashboard(string dashboardId) { }
        public bool ShowChangeDataSource() { return true; }
        public bool ShowChangeTheme() { return true; }
        public virtual bool ShowChangeVisualization() { return true; }
        public bool ShowDashboardHeader() { return true; }
        public virtual void ShowDashboardSelector(CPView cell, ObjectBlock callback) { }
        public bool ShowDataBlending() { return true; }
        public bool ShowEditDataSource() { return true; }
        public bool ShowExportImage() { return true; }
        public bool ShowExportToExcel() { return true; }
        public bool ShowExportToPDF() { return true; }
        public bool ShowExportToPowerPoint() { return true; }
        public virtual bool ShowGlobalFilters() { return true; }
        public bool ShowInteractions() { return true; }
        public bool ShowMachineLearningModelsIntegration() { return true; }
        public virtual bool ShowMenu() { return true; }
        public bool ShowRefresh () { return true; }
        public virtual bool ShowStatisticalFunctions() { return true; }
        public virtual void UpdateCustomVisualizations(CPList jsonCustomVisualizations) { }
        //END MAPPED FROM DashboardViewDelegate

        public virtual void ExportVisualizationToDocument(Widget w)
        {
        }

        #region Export events

        /// <summary>
        /// Id of the open dashboard-data export dialog, or null when none is open; the image export
        /// dialog is never stored here.
        /// </summary>
        private string _exportPopupId;

        public virtual void ViewTriggeredExportDashboardData(CPView view, RPExportDashboardObject dashboardData)
        {
            RPExportCustomizationViewController controller = null;

            // Picks the controller by format: a match on the Excel constant gives the Excel
            // controller, a match on the PowerPoint constant gives the PowerPoint one, and any
            // other value falls through to PDF; Format must be non-null since Equals is called on
            // it.
            if (dashboardData.Format.Equals(EngineConstants.ExportFormatExcel))
            {
                controller = new RPExportExcelViewController(ContextId, dashboardData);
            }
            else if (dashboardData.Format.Equals(EngineConstants.ExportFormatPowerPoint))
            {
                controller = new RPExportPowerPointViewController(ContextId, dashboardData, WorkspaceId);
            }
            else
            {
                controller = new RPExportPDFViewController(ContextId, dashboardData, WorkspaceId);
            }

            // The id is stored before subscribing so that both the close callback and
            // CloseExportPopup refer to this dialog.
            _exportPopupId = CPPopupManager.ShowLargeScreenModalDialog(view, controller, true);
            // When the dialog closes, the stored id is reset so CloseExportPopup will not try to
            // close a popup that is already gone.
            CPPopupManager.Manager(ContextId).SubscribeToBeNotifiedWhenPopupCloses(_exportPopupId, delegate
            {
                ExportPopupClosed();
            });

            UIUtility.SetPopUpAccessibilityName(ContextId, _exportPopupId, "ExportDashboardDataDialog");
        }

        private void ExportPopupClosed()
        {
            _exportPopupId = null;
        }

        /// <summary>
        /// Lets a subclass dismiss the dashboard-data export dialog; with no open dialog it does
        /// nothing, and clearing the id makes a second call a no-op.
        /// </summary>
        protected void CloseExportPopup()
        {
            if (_exportPopupId != null)
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_exportPopupId, false);
                _exportPopupId = null;
            }
        }

        public virtual void ViewTriggeredExportImage(CPView view, BitmapSource image, string title, double width, double height)
        {
            RPExportImageViewController controller = new RPExportImageViewController(ContextId, image, title, width, height);
            // The id stays local, so CloseExportPopup cannot dismiss the image export dialog.
            var popUpId = CPPopupManager.ShowLargeScreenModalDialog(view, controller, true);

            UIUtility.SetPopUpAccessibilityName(ContextId, popUpId, "ExportImageDialog");
        }

        #endregion



        /// <summary>
        /// Widget hooks default to a null return value or an empty body; a subclass overrides them
        /// to supply an error state or an editor action.
        /// </summary>
        public virtual WidgetErrorState WidgetDataRequesting(Widget widget)
        {
            return null;
        }

        public virtual void WidgetEditorClosed(bool isNewWidget, Widget widget, bool saved)
        {
        }

        public virtual WidgetEditorClosingAction WidgetEditorClosing(bool isNewWidget, Widget widget)
        {
            return null;
        }

        public virtual void WidgetEditorOpened(bool isNewWidget, Widget widget)
        {
        }

        public virtual WidgetEditorOpeningAction WidgetEditorOpening(bool isNewWidget, Widget widget)
        {
            return null;
        }
    }
}
