/*
 * Adapts the dashboard view for the SDK. The host turns header buttons, global filters,
 * breadcrumbs and visualization options on or off through internal setters. Each setter forwards
 * its flag to the header or to the maximized widget's view, and several then ask for a new layout.
 * SetChartTypes rebuilds the chart catalogue, splitting entries into built-in types keyed by
 * identifier and custom visualizations that have a URL. Host assets can replace the empty state.
 * The watermark is chosen from the license state, so reading it runs license validation.
 */
using Reveal.Sdk.Core;
using Infragistics.Controls.Primitives;
using System;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;
using Infragistics.ReportPlus.QueryEngine.Filters;
using Reveal.Sdk.Core.Layout;
using Infragistics.ReportPlus.QueryEngine.Queries;
using Infragistics.Reveal.Engine;

namespace Infragistics
{
    internal class SdkDashboardView : DashboardView
    {
        /// <summary>
        /// Backing fields for the breadcrumb overrides. Both constructors leave breadcrumbs shown
        /// and hide the dashboard title inside the breadcrumb.
        /// </summary>
        private bool _showBreadcrumb;
        private bool _showBreadcrumbDashboardTitle;
        public override bool ShowBreadcrumb { 
            get
            {
                return _showBreadcrumb;
            }
            set
            {
                _showBreadcrumb = value;
            }
        }
        public override bool ShowBreadcrumbDashboardTitle { 
            get
            {
                return _showBreadcrumbDashboardTitle;
            }
            set
            {
                _showBreadcrumbDashboardTitle = value;
            }
        }

        /// <summary>
        /// Chains to the non-export constructor, which already sets these defaults, and then sets
        /// the same breadcrumb defaults again.
        /// </summary>
        public SdkDashboardView(string contextId) : this(contextId, false)
        {
            ShowBreadcrumb = true;
            ShowBreadcrumbDashboardTitle = false;
        }

        public SdkDashboardView(string contextId, bool forExport) : base(contextId, forExport)
        {
            // Each view gets its own freshly generated focus section, created in the current
            // keyboard focus manager and then registered on this view.
            string focusSectionID = NativeStringUtility.GenerateUID();
            CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().CreateNewSection(focusSectionID, this);
            this.FocusManagerRegistered(focusSectionID);

            ShowBreadcrumb = true;
            ShowBreadcrumbDashboardTitle = false;
        }

        /// <summary>
        /// The header is created through this override so that the SDK header type is used.
        /// </summary>
        protected override DashboardHeaderView CreateDashboardHeaderView()
        {
            return new SdkDashboardHeaderView(ContextId);
        }

        /// <summary>
        /// Starts from the localized built-in icon and titles. When host assets define a dashboard
        /// empty state, its image and titles replace all three. An empty state without an image, or
        /// an image without a source, throws ArgumentNullException. Null titles are passed through
        /// unchanged.
        /// </summary>
        protected override CPEmptyStateView CreateEmptyStateView()
        {
            PathIcon emptyStateIcon = EMIcons.Icons().GetEmptyStateVisualizationsIcon();
            string mainTitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmtpyDashboardRepositoryTitle);
            string subTitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmtpyDashboardRepositorySubTitle);
            object? assets = Assets;

            if (assets != null)
            {
                // The cast assumes Assets holds an RVAssets whenever it is not null. Any other
                // type throws InvalidCastException.
                RVAssets rvAssets = (RVAssets)assets;
                if (rvAssets.DashboardEmptyState != null)
                {
                    if (rvAssets.DashboardEmptyState.Image == null)
                    {
                        throw new ArgumentNullException("Image");
                    }

                    if (rvAssets.DashboardEmptyState.Image.Source == null)
                    {
                        throw new ArgumentNullException("Source");
                    }
                    emptyStateIcon = new SdkImageIcon(rvAssets.DashboardEmptyState.Image.Source);
                    mainTitle = rvAssets.DashboardEmptyState.Title;
                    subTitle = rvAssets.DashboardEmptyState.Subtitle;
                }
            }

            return new SdkEmptyStateView(ContextId, emptyStateIcon, mainTitle, subTitle);
        }

        internal void SetCanSaveAs(bool value)
        {
            // This setter and the other header setters require the header view to exist. They do
            // not check for null.
            HeaderView!.SetCanSaveAs(value);
        }
        internal void SetCanAddVisualization(bool value)
        {
            HeaderView!.SetCanAdd(value);
            // Showing or hiding the add button changes the header's size, so a resize is
            // triggered.
            HeaderView!.TriggerSizeChanged();
        }

        internal void SetShowGlobalFilters(bool value)
        {
            // Hiding the filter grid changes the space left for widgets, so the whole view
            // recomputes its size.
            _globalFiltersGrid.IsHidden = !value;
            TriggerSizeChanged();
        }

        internal void SetShowMenu(bool value)
        {
            // The menu flag also controls the overflow button of a maximized widget. When no
            // widget is maximized, only the header changes.
            HeaderView!.SetShowMenu(value);
            Widget? maximizedWidget = GetMaximizedWidget();
            if (maximizedWidget == null) return;
            WidgetView? wView = GetWidgetView(maximizedWidget);
            if (wView != null)
            {
                wView.HeaderView.OverflowButton.IsHidden  = !value;
            }
        }
        internal void SetCanEdit(bool value)
        {
            HeaderView!.SetCanEdit(value);
        }
        internal void SetShowExportImage(bool value)
        {
            HeaderView!.SetShowExportImage(value);
        }

        internal void SetShowExportToExcel(bool value)
        {
            HeaderView!.SetShowExportToExcel(value);
        }

        internal void SetShowExportToPowerPoint(bool value)
        {
            HeaderView!.SetShowExportToPowerPoint(value);
        }

        internal void SetShowExportToPDF(bool value)
        {
            HeaderView!.SetShowExportToPDF(value);
        }

        internal void SetShowRefresh(bool value)
        {
            HeaderView!.SetShowRefresh(value);
        }

        internal void SetShowDashboardHeader(bool value)
        {
            // Hiding the header frees vertical space, so the view resizes.
            HeaderView!.IsHidden = !value;
            TriggerSizeChanged();
        }
        
        internal void SetShowChangeVisualization(bool value)
        {
            // Affects only the maximized widget's header. With no maximized widget the call does
            // nothing, and the flag is not kept for later.
            Widget? maximizedWidget = GetMaximizedWidget();
            if (maximizedWidget == null) return;
            WidgetView? wView = GetWidgetView(maximizedWidget);
            if(wView != null)
            {
                wView.HeaderView.ChangeVisualizationEnabled = value;
                wView.HeaderView.TriggerSizeChanged();
            }
        }

        internal void SetShowStatisticalFunctions(bool value)
        {
            // Same pattern as the change-visualization flag: only the maximized widget's header is
            // updated and resized.
            Widget? maximizedWidget = GetMaximizedWidget();
            if (maximizedWidget == null) return;
            WidgetView? wView = GetWidgetView(maximizedWidget);
            if(wView != null)
            {
                wView.HeaderView.StatisticalFunctionsEnabled = value;
                wView.HeaderView.TriggerSizeChanged();
            }
        }

        internal void SetShowMachineLearningModelsIntegration(bool value)
        {

        }

        internal void SetCanAddPostCalculatedFields(bool value)
        {

        }

        internal void SetCanAddCalculatedFields(bool value)
        {
        }

        internal void SetCanCopyVisualization(bool value)
        {

        }

        internal void SetCanDuplicateVisualization(bool value)
        {

        }

        /// <summary>
        /// Both catalogues are cleared or created first, so each call replaces the previous chart
        /// list rather than adding to it. A null list leaves both catalogues empty.
        /// </summary>
        internal void SetChartTypes(CPList types)
        {
            if (_chartTypes != null)
            {
                _chartTypes.Clear();
            } 
            else
            {
                _chartTypes = new CPDictionary();
            }

            if (_customVisualizationTypes != null)
            {
                _customVisualizationTypes.Clear();
            }
            else
            {
                _customVisualizationTypes = new CPList();
            }

            if (types != null)
            {
                for (int i = 0; i < types.Count; ++i)
                {
                    PathIcon? icon = null;
                    CPList groups = new CPList();
                    string? url = null;

                    RVChartTypeItem item = (RVChartTypeItem)types[i];

                    // A non-empty icon string is treated as an image URI. An invalid URI makes the
                    // Uri constructor throw.
                    if (item.Icon != null && item.Icon != "")
                    {
                        RVImage image = new RVImage(new System.Windows.Media.Imaging.BitmapImage(new System.Uri(item.Icon)));
                        icon = new SdkImageIcon(image.Source);
                    }

                    VisualizationType chartType = RVChartTypeHelper.ToVisualizationType(item.ChartType);
                    if (item is RVChartTypeCustomItem customItem)
                    {
                        url = customItem.Url;
                    }

                    // Any item with a non-empty URL becomes a custom chart, whatever chart type it
                    // named.
                    if (url != null && url != "")
                    {
                        chartType = VisualizationType.CustomCharts;
                    }

                    if (item.Groups != null)
                    {
                        for(int j = 0; j < item.Groups.Length; j++)
                        {
                            groups.Add(item.Groups[j]);
                        }
                    }

                    RPChartTypeConfiguration config = new RPChartTypeConfiguration(chartType, icon, item.Title, url, groups);

                    // An entry goes to the custom list only when the configuration itself reports
                    // it is custom. Other entries are keyed by their type identifier, so a later
                    // item of the same type replaces an earlier one. Items without an identifier
                    // are dropped.
                    if (chartType == VisualizationType.CustomCharts && config.IsCustomViz)
                    {
                        _customVisualizationTypes.Add(config);
                    }
                    else
                    {
                        string? identifier = VisualizationHelper.UniqueIdentifier(config.VizType);
                        if (identifier != null)
                        {
                            _chartTypes[identifier] = config;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Turning single-visualization mode on with nothing maximized maximizes the first widget.
        /// Example: with three widgets and none maximized, index 0 is maximized. Only the widget
        /// that was maximized before this call gets its view refreshed. The theme is reapplied in
        /// every case.
        /// </summary>
        internal void SetSingleVisualizationMode(bool newValue) {
            IsSingleVisualizationMode = newValue;
            Widget? maximizedWidget = GetMaximizedWidget();

            if(newValue == true && maximizedWidget == null && _widgets != null && _widgets.Count > 0) {
                MaximizeWidgetAtIndex(0);
            }

            if (maximizedWidget != null) {
                WidgetView? wView = GetWidgetView(maximizedWidget);
                wView?.UpdateView();
            }

            ApplyCurrentTheme();
        }

        internal void SetShowBreadcrumb(bool newValue)
        {
            // Stores the flag for the dashboard, then pushes it to every existing widget view and
            // refreshes each one.
            ShowBreadcrumb = newValue;
            CPList widgetWrappers = GetWidgets();
            for (int i = 0; i < widgetWrappers.Count; i++)
            {
                WidgetWrapper wrapper = (WidgetWrapper)widgetWrappers[i];
                WidgetView? wView = GetWidgetView(wrapper.Widget);
                if (wView != null)
                {
                    wView.ShowBreadcrumb = newValue;
                    wView.UpdateView();
                }
            }
        }

        internal void SetShowBreadcrumbDashboardTitle(bool newValue)
        {
            // Same propagation as SetShowBreadcrumb, applied to the dashboard-title part of the
            // breadcrumb.
            ShowBreadcrumbDashboardTitle = newValue;
            CPList widgetWrappers = GetWidgets();
            for (int i = 0; i < widgetWrappers.Count; i++)
            {
                WidgetWrapper wrapper = (WidgetWrapper)widgetWrappers[i];
                WidgetView? wView = GetWidgetView(wrapper.Widget);
                if (wView != null)
                {
                    wView.ShowBreadcrumbDashboardTitle = newValue;
                    wView.UpdateView();
                }
            }
        }

        internal void SetCanAddDashboardOrDateFilter(bool valuealue)
        {
            _globalFiltersGrid.UpdateGrid();
        }
        
        /// <summary>
        /// Each read validates the license. An invalid or expired license makes this getter throw,
        /// with the original message prefixed by Error:. Grace takes priority over Trial, so a
        /// trial license inside its grace window shows the grace watermark.
        /// </summary>
        public override DashboardWatermarkType WatermarkType
        {
            get
            {
                try
                {
                    LValidator.ValidateL();
                }
                catch (Exception ex)
                {
                    throw new Exception("Error: " + ex.Message);
                }

                if(LValidator.IsOnGracePeriod)
                {
                    return DashboardWatermarkType.Grace;
                }

                if(LValidator.IsTrial)
                {
                    return DashboardWatermarkType.Trial;
                }

                return DashboardWatermarkType.None;
            }
        }
    }
}
