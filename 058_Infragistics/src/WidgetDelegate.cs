using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Reveal.Framework.Messages;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    /// <summary>
    /// Callbacks a widget raises toward its host, covering map imagery setup, series colors, data
    /// refresh, cross filtering, drilling and menus.
    /// </summary>
    public interface WidgetDelegate
    {
        MapImageryType GetMapImageryType();
        string GetMapImageryProviderToken();
        string GetMapImageryUrl();
        /// <summary>
        /// This method applies to web Dashboards only that need users to obtain their own access tokens. A native app Dashboard can contain any specific tile provider or configuration.
        /// </summary>
        bool CanConfigureTileProvider();
        bool IsTileProviderConfigured();
        string GetTileProviderConfigurationMessage();
        /// <summary>
        /// The callback block is passed in rather than returned, so configuration can complete
        /// after the popup is dismissed.
        /// </summary>
        void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback);
        System.Windows.Media.Color GetColorForSeries(Widget widget, System.Windows.Media.Color defaultColor, string fieldName, string categoryName);
        /// <summary>
        /// The reset flag tells the host whether the update replaces the widget's data rather than
        /// adding to it.
        /// </summary>
        void WidgetDataUpdated(bool reset);
        void RetrievingWidgetData();
        /// <summary>
        /// Callback to request the user to authenticate in order to access visualization data.
        /// </summary>
        void RequestAccessSent();
        /// <summary>
        /// Callback to update widgets that use scripting.
        /// </summary>
        void UpdateAllScriptingWidgets();
        bool HoverTooltipsEnabled();
        bool CrosshairsEnabled();
        bool CrossFilteringEnabled();
        string CategoryGroupingSeparator { get; }
        /// <summary>
        /// The host receives the menu items and returns a list, which may be the same list or a
        /// replacement.
        /// </summary>
        CPList MenuOpening(Widget widget, CPList items, string itemLocation, bool isInEditMode);
        /// <summary>
        /// Row and column indexes identify the cell that fired the filter, and the action type
        /// tells what to do with it.
        /// </summary>
        void WidgetCrossFilterFired(int rowIndex, int colIndex, CrossFilterActionType filterAction);
        void UpdateQuickFilters();
        void CrossFilterDeleted();
        /// <summary>
        /// This member name is spelled as shown; implementations must use the same spelling to
        /// satisfy the interface.
        /// </summary>
        void UdpdateCrossFiltersSelectedItems(CPList values);
        void WidgetDrilledUp();
        void WidgetDrilledDown();
        void SettingsUpdatedByVisualization(VisualizationSettings settings);
        void SaveVisualizationBackup(Widget widget);
    }
}
