/*
 * Hosts one dashboard widget inside a flow-layout tile: a background, a header, a description
 * line, a banner, two error-state views, a loading overlay, optional quick and global filter bars,
 * and a transparent interaction-blocking layer drawn over whichever visualization is current.
 * SetWidget binds a WidgetWrapper and then dispatches to DataReceived, ErrorReceived or
 * ResourceReceived. Those methods only change state flags, and LayoutContent re-runs SizeChanged,
 * which decides what is visible and where. Header and menu actions all go through
 * WidgetHeaderActionInvoked. They either rebuild the visualization through HandleVizChanged, which
 * keeps at most one of _viz and _rawDataViz alive, or forward to DashboardDelegate or
 * EditorDelegate, often registering undo/redo closures over cloned widget snapshots. Cross-filter
 * clicks create or update a dashboard global filter and bind the other widgets to it.
 */
using System;
using System.Windows.Media;
using System.Collections.Generic;
using Infragistics.UI.Core;
using Infragistics.UI.MenuPopups;
using Infragistics.Reveal.DataLayer.Util;
using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows.Media.Imaging;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Engine.AdHoc;
using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// Implements WidgetDelegate and WidgetHeaderDelegate so that the visualizations it creates and
    /// its own header can call back into it for drilling, settings changes, header actions and
    /// feature queries.
    /// </summary>
    public class WidgetView:FlowLayoutItemView, WidgetDelegate, WidgetHeaderDelegate
    {
        /// <summary>
        /// Action keys passed from the header into WidgetHeaderActionInvoked. The overflow, export
        /// and statistical-function popups built here reuse the same keys, so every menu path ends
        /// in that one dispatcher. Matching is done with string Equals, so a key must match
        /// exactly, including case.
        /// </summary>
        public static readonly string ChangeVizAction = "changeViz";
        public static readonly string FlipGridAction = "flipGrid";
        public static readonly string AdvancedAnalyticsAction = "analyticsAction";
        public static readonly string MinimizeAction = "minimize";
        public static readonly string OverflowAction = "overflow";
        public static readonly string MinimizedStateAction = "minimizedState";
        public static readonly string EditAction = "edit";
        public static readonly string RefreshAction = "refresh";
        public static readonly string CopyAction = "copy";
        public static readonly string ExportImgAction = "exportImage";
        public static readonly string ExportExcelAction = "exportExcel";
        public static readonly string ExportPdfAction = "exportPdf";
        public static readonly string ExportDocAction = "exportDoc";
        public static readonly string DuplicateAction = "duplicate";
        public static readonly string RenameAction = "rename";
        public static readonly string DeleteAction = "delete";
        public static readonly string ForecastTimeAction = "forecastTime";
        public static readonly string ForecastLinearAction = "forecastLinear";
        public static readonly string ForecastOutliersAction = "forecastOutliers";
        public static readonly string ShowOriginalVizAction = "showOriginalViz";

        /// <summary>
        /// The active visualization when it is not raw data. HandleVizChanged unloads both _viz and
        /// _rawDataViz before it stores the new instance in one of them, so after any switch at
        /// most one of the two is non-null.
        /// </summary>
        private BaseVisualization _viz;
        private BaseVisualization _rawDataViz;
        /// <summary>
        /// Draws the tile's background colour and, when selected, its border. Selection is shown
        /// only through this view's border width and colour.
        /// </summary>
        private CPView _background;
        /// <summary>
        /// Transparent layer measured over the content area on every layout and brought to the
        /// front after each visualization switch. Its clicks go to BlockingViewClicked and then
        /// WidgetClicked. It is hidden while maximized and, in edit mode, while the widget is
        /// selected.
        /// </summary>
        private RPWidgetInteractionView _interactionBlockingView;
        private ProgressDisplayView _loadingIndicator;
        private CPViewBase _loadingIndicatorContainer;
        /// <summary>
        /// Theme border width. SizeChanged subtracts it on every side whether or not a border is
        /// drawn, so the content does not move when selection toggles the border on and off.
        /// </summary>
        private int _selectionBorderWidth;
        private GlobalFiltersView _globalFiltersGrid;
        private QuickFiltersView _quickFiltersGrid;
        private RPLabelErrorStateView _widgetLabelErrorState;
        private RPButtonErrorStateView _widgetButtonErrorState;
        /// <summary>
        /// Selects which error view SizeChanged shows: none, the label view or the button view.
        /// Assigning it has no visible effect until LayoutContent or SizeChanged runs.
        /// </summary>
        private int _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;
        /// <summary>
        /// When set, DashboardFilterApplied calls this block instead of
        /// DashboardDelegate.ApplyGlobalFilterChange.
        /// </summary>
        private ApplyFiltersBlock _dashboardFiltersApplyBlock;

        /// <summary>
        /// Wrapper bound by SetWidget. Most members dereference it without a null check, so
        /// SetWidget must run before header actions, layout of the header or data callbacks. Reset
        /// sets it back to null.
        /// </summary>
        [Weak]
        private WidgetWrapper _widget;
        /// <summary>
        /// Holds a WidgetEditorDelegate in its Value and is cast to that type at each use. It is
        /// set when the view lives inside the widget editor, and many methods prefer
        /// DashboardDelegate and fall back to it.
        /// </summary>
        public CPWeakObject EditorDelegate;
        [Weak]
        public WidgetViewDelegate DashboardDelegate;
        private readonly IDataClientFactory dataClientFactory;
        [Weak]
        private WidgetViewFeaturesDelegate _featuresDelegate;
        /// <summary>
        /// Setting this also pushes the same delegate into the header, so the header and this view
        /// answer feature questions from one source. Many checks in this class treat a null
        /// delegate as "allowed", but a few, such as export to document or crosshairs, treat it as
        /// "off".
        /// </summary>
        public WidgetViewFeaturesDelegate FeaturesDelegate
        {
            get { return _featuresDelegate; }
            set { 
                _featuresDelegate = value;
                if (_header != null)
                {
                    _header.FeaturesDelegate = _featuresDelegate;
                }
            }
        }


        /// <summary>
        /// Id of the last modal opened for forecasting, linear regression or credentials. Each of
        /// those flows closes its dialog through this shared field.
        /// </summary>
        private string _popupId;

        internal WidgetHeaderView _header;
        private DashboardDescriptionView _descriptionView;
        private string _descriptionText;
        private string _changeVizPopupContainerId;
        /// <summary>
        /// Fixed grid settings used for the raw-data view. HandleVizChanged and Refresh assign them
        /// to the widget while raw data is shown, and the initial settings are restored when
        /// switching away.
        /// </summary>
        private GridVisualizationSettings _rawDataSettings;

        /// <summary>
        /// True when an initially Pivot widget has at least one dimension column and one row. Only
        /// then may it change to a category visualization.
        /// </summary>
        private bool _gridVizCanChangeToCategoryViz;
        private bool _changeVizEnabled;
        /// <summary>
        /// True while the raw-data grid is the active visualization.
        /// </summary>
        private bool _displayingRawData;
        /// <summary>
        /// True only for the switch away from raw data, so that AnimateFlipGridChange can animate
        /// the restored visualization back in.
        /// </summary>
        private bool _hidingRawData;
        /// <summary>
        /// Whether the raw grid should be shown. Only ChangeRawDataVisibility writes it, and
        /// SizeChanged applies it to _rawDataViz after measuring.
        /// </summary>
        private bool _rawDataIsVisible;
        private bool _flipGridEnabled;
        /// <summary>
        /// Suppresses the flip-grid animation. SetWidget and MaximizedChanged set it, and
        /// SizeChanged clears it at its end, so only the layout right after binding or maximizing
        /// is affected.
        /// </summary>
        private bool _preventRawDataAnimation;
        /// <summary>
        /// Mirrors whether the loading indicator is meant to be visible. It survives template mode
        /// so the IsTemplate setter can restore it later.
        /// </summary>
        private bool _loading;
        private bool _showInitialLoading;
        private bool _providerNotSupported;
        private bool _isInEditorView;
        private readonly bool _showGlobalFilters;
        private bool _supportsFlowLayoutAnimations;
        private bool _hasMaximizeLink;
        private bool _isWidgetSelected;

        /// <summary>
        /// When true, the tile uses no outer shadow margin in both SizeChanged and
        /// AnimateFlipGridChange.
        /// </summary>
        public bool IgnoreMargin;

        /// <summary>
        /// Key under which SelectWidget registers this view with RPSelectedWidgetViewManager.
        /// </summary>
        public string WidgetViewManagerKey;
        private CPList _fullPath;

        /// <summary>
        /// These blocks are copied onto each new visualization in HandleVizChanged. Changing them
        /// affects only visualizations created afterwards.
        /// </summary>
        public WidgetClickedBlock WidgetClickedBlock;
        public CancelableTooltipShowingBlock TooltipShowingBlock;
        public WidgetLinkingBlock WidgetLinkingBlock;
        public WidgetLinkingUrlBlock WidgetLinkingUrlBlock;

        /// <summary>
        /// Keeps the OAuth helper referenced while its flow runs. Both the success and the failure
        /// callbacks clear it.
        /// </summary>
        private object _oauthorizeHelper;
        /// <summary>
        /// Combined with _isInEditorView, this hides the header and the description inside the
        /// editor. It is set to false in the constructor.
        /// </summary>
        private bool _titleVisibleInEditorView;

        /// <summary>
        /// Computed by the file-not-found and plug error views. RequestAccessSent reads it to
        /// decide whether to turn the request button into a resend button.
        /// </summary>
        bool _canRequestAccess;

        private WidgetBannerView _bannerView;
        private bool _showBanner;

        /// <summary>
        /// Creates the subviews in a fixed order. AddSubview order is z-order, so the background is
        /// at the bottom and the blocking view is on top. Visualizations are added later by
        /// HandleVizChanged, which then brings the blocking view back to the front.
        /// </summary>
        public WidgetView(IDataClientFactory dataClientFactory, string contextId, CPList path, VisualizationType type, string identifier, bool showLoading, 
            bool isInEditorView, bool showGlobalFilters) : base(contextId, identifier)
        {
            this.dataClientFactory = dataClientFactory;
            _fullPath = path;
            _isInEditorView = isInEditorView;
            _showGlobalFilters = showGlobalFilters;
            _supportsFlowLayoutAnimations = false;

            // Keeps the view itself transparent. The visible tile colour comes from _background in
            // ApplyTheme, which leaves the shadow margin around it uncovered.
            SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));

            _background = new CPView(ContextId);
            AddSubview(_background);

            // The toolbar header variant changes how ChangeVizAction is handled: it switches
            // directly instead of opening the change-visualization popup.
            if (RVUtility.Utility(contextId).ToolbarEnabled())
            {
                _header = new WidgetHeaderWithToolbarView(ContextId);
            }
            else
            {
                _header = new WidgetHeaderView(ContextId);
            }

            _header.Delegate = this;
            _header.IsInEditor = _isInEditorView;
            _titleVisibleInEditorView = false;
            // Hides the header inside the editor. _titleVisibleInEditorView is false here, so in
            // the editor the header starts hidden.
            _header.IsHidden = _isInEditorView & !_titleVisibleInEditorView;
            AddSubview(_header);

            _descriptionView = new DashboardDescriptionView(ContextId);
            _descriptionView.ClipToBounds = true;
            _descriptionView.IsHidden = true;
            _descriptionView.OverrideLabelOpacity = 0.6;
            AddSubview(_descriptionView);

            _bannerView = new WidgetBannerView(ContextId);
            _bannerView.IsHidden = true;
            AddSubview(_bannerView);
            
            _widgetLabelErrorState = new RPLabelErrorStateView(ContextId);
            _widgetLabelErrorState.IsHidden = true;
            AddSubview(_widgetLabelErrorState);

            _widgetButtonErrorState = new RPButtonErrorStateView(ContextId, CPPopupPosition.Bottom);
            _widgetButtonErrorState.IsHidden = true;
            UIUtility.SetAccessibilityName(_widgetButtonErrorState, "button_WidgetErrorState");
            UIUtility.SetAccessibilityName(this, "WidgetView");
            AddSubview(_widgetButtonErrorState);

            _loadingIndicatorContainer = new CPViewBase(ContextId);
            _cancelLoadingSizingGuide = CPTheme.ButtonGuideStyleSmall;
            // Icon shown centred in the loading container while the view is in template mode.
            // ToggleLoadingIndicator hides it during real loading.
            _widgetPlaceholder = new PathIconView(ContextId);
            _widgetPlaceholder.OutlineOnly = false;
            _loadingIndicatorContainer.AddSubview(_widgetPlaceholder);

            // The cancel button hides the indicator and sets DataLoadCancelled on the widget. That
            // flag stops WidgetDataUpdated, ErrorReceived and ResourceReceived from touching the
            // indicator later. When inside the editor, the editor's pending reload is also
            // cancelled.
            _loadingIndicator = new ProgressDisplayView(ContextId, true, null, _cancelLoadingSizingGuide, new ExecutionBlock(delegate {
                ToggleLoadingIndicator(false, true);
                this._widget.DataLoadCancelled = true;
                if (EditorDelegate != null)
                {
                    ((WidgetEditorDelegate)EditorDelegate.Value).CancelReloadData();
                }
            }));
            AddSubview(_loadingIndicatorContainer);
            _loadingIndicatorContainer.AddSubview(_loadingIndicator);

            _selectionBorderWidth = CurrentTheme.BorderWidth1;

            _interactionBlockingView = new RPWidgetInteractionView(ContextId);
            // Clicks on the transparent layer are treated like clicks on the tile itself.
            _interactionBlockingView.AddClickHandler(new PointExecutionBlock(delegate(double x, double y)
            {
                BlockingViewClicked();
            }));
            AddSubview(_interactionBlockingView);

            // Raw data is always shown as a grid without grand totals. Numbers are aligned far and
            // text and dates near, and no columns are fixed on the left.
            _rawDataSettings = new GridVisualizationSettings();
            _rawDataSettings.VisualizationType = "GRID";
            _rawDataSettings.HideGrandTotals = true;
            _rawDataSettings.Style = new GridVisualizationStyle();
            _rawDataSettings.Style.NumericAlignment = DashboardTextAlignment.Far;
            _rawDataSettings.Style.TextAlignment = DashboardTextAlignment.Near;
            _rawDataSettings.Style.DateAlignment = DashboardTextAlignment.Near;
            _rawDataSettings.Style.FixedLeftColumns = false;

            _showInitialLoading = showLoading;

            // Shows the spinner before any widget is bound. ToggleWidgetSelection, called from
            // inside, returns early while _widget is null, so it is harmless at this point.
            if (_showInitialLoading)
            {
                ToggleLoadingIndicator(true, true);
            }
        }

        public WidgetHeaderView HeaderView
        {
            get
            {
                return this._header;
            }
        }

        /// <summary>
        /// FeaturesDelegate takes precedence over EditorDelegate, and the result defaults to true
        /// when neither is set. The answer is then ANDed with the helper's availability check for
        /// the widget's initial and current types, so a delegate cannot enable the button for an
        /// unsupported visualization.
        /// </summary>
        public bool IsStatisticalButtonEnabled
        {
            get
            {
                 bool isStatisticalButtonEnabled = true;

                 if (FeaturesDelegate != null)
                 {
                     isStatisticalButtonEnabled = FeaturesDelegate.ShowStatisticalFunctions();
                 }
                 else if (EditorDelegate != null)
                 {
                     isStatisticalButtonEnabled = ((WidgetEditorDelegate)EditorDelegate.Value).ShowStatisticalFunctions();
                 }
                 return isStatisticalButtonEnabled && VisualizationHelper.IsStatisticalFunctionsAvailableForVisualization(_widget.InitialWidgetType, _widget.WidgetType);
             }
        }

        /// <summary>
        /// Forwards directly to FeaturesDelegate with no fallback, so the delegate must be set
        /// before this property is read or written.
        /// </summary>
        public bool ShowBreadcrumb
        {
            get
            {
                return FeaturesDelegate.ShowBreadcrumb;
            }
            set
            {
                FeaturesDelegate.ShowBreadcrumb = value;
            }
        }
        
        public bool ShowBreadcrumbDashboardTitle
        {
            get
            {
                return FeaturesDelegate.ShowBreadcrumbDashboardTitle;
            }
            set
            {
                FeaturesDelegate.ShowBreadcrumbDashboardTitle = value;
            }
        }

        /// <summary>
        /// Returns the toolbar target of whichever visualization matches WidgetType: the raw grid
        /// for RawData, otherwise _viz. It returns null when no widget is bound or that
        /// visualization does not exist yet.
        /// </summary>
        public Object GetToolbarTarget()
        {
            if (_widget != null) {
                if (_widget.WidgetType == VisualizationType.RawData) {
                    if (_rawDataViz == null)
                    {
                        return null;
                    }
                    return _rawDataViz.GetToolbarTarget();
                } else {
                    if (_viz == null) {
                        return null;
                    }
                    return _viz.GetToolbarTarget();
                }
            }

            return null;
        }

        /// <summary>
        /// The base class handles UI interaction only when not in the editor and not maximized.
        /// </summary>
        protected override bool HandlesUIInteraction()
        {
            return !_isInEditorView && !IsMaximized;
        }

        /// <summary>
        /// Hovering selects the widget, except during a drag or resize of a layout item, so a
        /// gesture that passes over other tiles does not change the selection.
        /// </summary>
        protected override void HandleMouseEnter(double x, double y)
        {
            base.HandleMouseEnter(x, y);

            if (!FlowLayout.IsDraggingEditItem && !FlowLayout.IsResizing)
            {
                SelectWidget();
            }
        }
        
        /// <summary>
        /// In edit mode a mouse-up shows this item's resize handle before the base class handles
        /// the event.
        /// </summary>
        protected override bool HandleMouseUp(double x, double y)
        {
            if (IsEditMode)
            {
                FlowLayout.ShowResizeHandle(Info.Index);
            }

            return base.HandleMouseUp(x, y);
        }

        /// <summary>
        /// A selection border is drawn only when showing, not in edit mode and not loading. In edit
        /// mode the resize handle is shown instead. For example, with show true and IsEditMode
        /// true, showResizeHandle becomes true, the else branch clears the border and shows the
        /// blocking view, and the handle is displayed. The Edit button appears only in edit mode
        /// for a non-external widget that is being selected.
        /// </summary>
        public void ToggleWidgetSelection(bool show)
        {
            if (_widget == null)
            {
                return;
            }

            bool showResizeHandle = IsEditMode && show;

            if (show && !showResizeHandle && !_loading)
            {
                _background.SetBorderWidth(_selectionBorderWidth);
                _background.SetBorderColor(ColorUtility.ApplyAlphaToNativeColor(51, ColorUtility.ConvertToNative(Theme.ForegroundColor)));
                // The blocking layer is hidden while selected only in edit mode. In view mode it
                // stays in place, so clicks keep going to WidgetClicked.
                _interactionBlockingView.IsHidden = !IsEditMode;

                // With a maximize dashboard link, SetWidget has already set the link icon as the
                // minimized action icon, so selection changes must not replace it.
                if (!_hasMaximizeLink)
                {
                    _header.SetMinimizedActionIcon(EMIcons.Icons().GetMaximizeIcon());
                }

                _isWidgetSelected = true;
            }
            else
            {
                // Deselecting clears adornments such as highlights drawn by the visualization.
                if (_viz != null)
                {
                    _viz.ClearAdornments(false);
                }
                _background.SetBorderWidth(0);
                _background.SetBorderColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
                _interactionBlockingView.IsHidden = false;

                if (!_hasMaximizeLink)
                {
                    _header.SetMinimizedActionIcon(null);
                }

                _isWidgetSelected = false;
            }

            if (showResizeHandle && Info != null)
            {
                FlowLayout.ShowResizeHandle(Info.Index);
            }

            // The Edit button is re-evaluated on every selection change, and UpdateButtons then
            // re-lays out the header's buttons.
            _header.SetEditButtonVisibility(IsEditMode && !_widget.IsExternalWidget && show);
            _header.UpdateButtons();
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            WidgetClicked();
        }

        /// <summary>
        /// A tile with a maximize dashboard link opens its target through the delegate using this
        /// item's index. Any other tile just becomes selected.
        /// </summary>
        private void WidgetClicked()
        {
            if (_hasMaximizeLink)
            {
                DashboardDelegate.WidgetClickedAtIndex(this.Info.Index);
            }
            else
            {
                SelectWidget();
            }
        }
          
        public void SelectWidget()
        {
            // Registration with the manager is the whole selection step. The manager later calls
            // back into ToggleWidgetSelection.
            RPSelectedWidgetViewManager.RegisterSelectedWidget(WidgetViewManagerKey, new CPWeakObject(this));
        }

        private void BlockingViewClicked()
        {
            WidgetClicked();
        }

        /// <summary>
        /// Dispatches header and menu actions by comparing the key against each constant in turn.
        /// Unknown keys are ignored. In toolbar mode, ChangeVizAction's argument is a visualization
        /// unique id, and the switch happens only when it differs from the current type. The three
        /// forecast actions pass the current enabled state, so choosing an active option turns it
        /// off.
        /// </summary>
        public void WidgetHeaderActionInvoked(string action, string argument)
        {
            if (action.Equals(ChangeVizAction))
            {
                if (RVUtility.Utility(ContextId).ToolbarEnabled())
                {
                    var newVisualizationType = VisualizationHelper.ResolveTypeWithUID(argument);
                    if (newVisualizationType != this._widget.WidgetType)
                    {
                        HandleVizChanged(newVisualizationType, true, true);
                    }
                }
                else
                {
                    ShowChangeVizPopup();
                }
            }
            else if (action.Equals(ShowOriginalVizAction))
            {
                HandleVizChanged(_widget.InitialWidgetType, true, true);
            }
            else if (action.Equals(FlipGridAction))
            {
                FlipGrid();
            }
            else if (action.Equals(MinimizeAction))
            {
                MinimizeWidget();
            }
            else if (action.Equals(OverflowAction))
            {
                ShowOverflowPopup();
            }
            else if (action.Equals(MinimizedStateAction))
            {
                // The minimized-state chip first drops this tile's selection, then lets the
                // dashboard open the widget by index.
                ToggleWidgetSelection(false);
                DashboardDelegate.WidgetClickedAtIndex(this.Info.Index);
            }
            else if (action.Equals(AdvancedAnalyticsAction))
            {
                // The statistical-function popup is anchored to the header's statistical functions
                // button.
                ShowAdvancedAnalyticsPopup(_header.StatisticalFunctionsButton);
            }
            else if (action.Equals(EditAction))
            {
                this.EditWidget(null);
            }
            else if (action.Equals(RefreshAction))
            {
                // Refresh is done by the dashboard, identified by the widget's model id.
                DashboardDelegate.RefreshWidget(_widget.Widget.Id);
            }
            else if (action.Equals(CopyAction))
            {
                CopyWidget();
            }
            else if (action.Equals(DuplicateAction))
            {
                DuplicateWidget();
            }
            else if (action.Equals(RenameAction))
            {
                EditHeaderTitle();
            }
            else if (action.Equals(DeleteAction))
            {
                DeleteWidget();
            }
            else if (action.Equals(ExportImgAction))
            {
                ExportImage();
            }
            else if (action.Equals(ExportExcelAction))
            {
                ExportMaximizedWigetExcelInvoked();
            }
            else if (action.Equals(ExportPdfAction))
            {
                ExportMaximizedWigetPDFInvoked();
            }
            else if (action.Equals(ExportDocAction))
            {
                ExportWidgetToDocument();
            } 
            else if (action.Equals(ForecastTimeAction))
            {
                var enabled = DataSpevelviDex.IsForecastingEnabled(_widget.Widget);
                TriggerForecastingOption(enabled);
            }
            else if (action.Equals(ForecastLinearAction))
            {
                var enabled = DataSpevelviDex.IsLinearRegressionEnabled(_widget.Widget);
                TriggerLinearRegressionOption(enabled);
            }
            else if (action.Equals(ForecastOutliersAction))
            {
                var enabled = DataSpevelviDex.IsOutliersEnabled(_widget.Widget);
                TriggerOutliersOption(enabled);
            }
        }

        private void EditHeaderTitle() 
        {
            if(_header != null)
            {
                _header.EditTitle();
            }
        }

        /// <summary>
        /// Collects up to three onboarding bubbles and shows them together, and does nothing when
        /// onboarding is off or no bubble applies. The drill-down and dashboard-link bubbles are
        /// centred horizontally and raised by half their width. For example, with a 600×400
        /// visualization and Densify(250) returning 250, the location is (300, 200 − 125 = 75). The
        /// change-visualization bubble's action clicks the header button for the user.
        /// </summary>
        public void ShowOnBoardingBalloons()
        {
            if (!RVOnboardingUtility.Utility(ContextId).IsEnabled())
            {
                return;
            }

            var bubbles = new CPList();

            // Dereferences _viz, so bubbles can only be requested after a visualization exists.
            if (!RVOnboardingUtility.Utility(ContextId).IsBubbleTurnedOff(RVOnboardingBubbleType.Drilldown) && _viz.CanDrillDown())
            {
                var gridWidth = NativeUIUtility.Utility().Densify(250);
                var bubbleInfo = RVOnboardingUtility.Utility(ContextId).GetBubbleInfo(RVOnboardingBubbleType.Drilldown, _viz, gridWidth);
                bubbleInfo.SetLocation(_viz.CurrentWidth / 2, _viz.CurrentHeight / 2 - gridWidth / 2);
                bubbles.Add(bubbleInfo);
            }

            if (!RVOnboardingUtility.Utility(ContextId).IsBubbleTurnedOff(RVOnboardingBubbleType.DashboardLink) && _widget.Widget.ActionsModel != null)
            {
                var gridWidth = NativeUIUtility.Utility().Densify(250);
                var bubbleInfo = RVOnboardingUtility.Utility(ContextId).GetBubbleInfo(RVOnboardingBubbleType.DashboardLink, _viz, gridWidth);
                bubbleInfo.SetLocation(_viz.CurrentWidth / 2, _viz.CurrentHeight / 2 - gridWidth / 2);
                bubbles.Add(bubbleInfo);
            }

            if (!RVOnboardingUtility.Utility(ContextId).IsBubbleTurnedOff(RVOnboardingBubbleType.ChangeVisualization) && !_header.ChangeVizButton.IsHidden)
            {
                var bubbleInfo = RVOnboardingUtility.Utility(ContextId).GetBubbleInfo(RVOnboardingBubbleType.ChangeVisualization, _header.ChangeVizButton, 0, new ExecutionBlock(() =>
                {
                    _header.ChangeVizButton.TriggerClick();
                }));                
                bubbles.Add(bubbleInfo);
            }

            if (bubbles.Count > 0)
            {
                RVOnboardingUtility.Utility(ContextId).RegisterAndShowBubbles(bubbles);
            }
        }

        /// <summary>
        /// Strips header tools so an exported capture shows only the title and content.
        /// ShowHeaderToolsAfterExport restores them.
        /// </summary>
        public void HideHeaderToolsBeforeExport()
        {
            _header.StripToolsForExport(true);
        }

        public void ShowHeaderToolsAfterExport()
        {
            _header.StripToolsForExport(false);
        }

        /// <summary>
        /// Popup ids kept so that later ClosePopup calls target the right popup. The overflow id is
        /// also used by export items and extension prologues.
        /// </summary>
        private string _overflowPopupId;
        private string _exportPopupId;
        private string _editorPopupId;

        bool _isExporting;

        /// <summary>
        /// Closes the overflow menu first, then runs the capture through ExecuteOnMainThread.
        /// </summary>
        private void ExportImage()
        {
            CPPopupManager.Manager(ContextId).ClosePopup(_overflowPopupId, false);
            NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() => {
                ExportImageHelper();
            }));
        }

        /// <summary>
        /// Hides header tools, takes a screenshot of this whole view, and hands the bitmap to the
        /// dashboard together with the widget title and the visualization's current size. The tools
        /// are restored inside the callback, after the image exists, whether or not a delegate is
        /// set.
        /// </summary>
        private void ExportImageHelper()
        {
            _header.StripToolsForExport(true);
            _isExporting = true;
            NativeUIUtility.Utility().TakeScreenshot(this, false, new ObjectBlock((object img) => {
                _isExporting = false;
                if (DashboardDelegate != null)
                {
                    DashboardDelegate.WidgetViewTriggeredExportImage(this, (BitmapSource)img, _widget.Widget.Title, _viz.CurrentWidth, _viz.CurrentHeight);
                }
                _header.StripToolsForExport(false);
            }));
        }

        /// <summary>
        /// Unregisters onboarding bubbles before minimizing so they do not remain on screen over
        /// the dashboard.
        /// </summary>
        private void MinimizeWidget()
        {
            RVOnboardingUtility.Utility(ContextId).Unregister();
            DashboardDelegate.Minimize();
        }

        /// <summary>
        /// A click on the dashboard-title part minimizes, but only when minimizing is enabled and
        /// the view is not in the editor. A click on a breadcrumb part drills up that many levels
        /// on whichever visualization is visible: the raw grid when it is shown, otherwise _viz.
        /// </summary>
        public void WidgetHeaderTitleClicked(bool isDashboardTitle, int numberOfLevelsToDrillUp)
        {
            if (isDashboardTitle)
            {
                if(_header.MinimizeEnabled && !_isInEditorView)
                {
                    MinimizeWidget();
                }
            }
            else
            {
                if (_rawDataViz != null && _rawDataIsVisible)
                {
                    _rawDataViz.DrillUp(numberOfLevelsToDrillUp);
                }
                else
                {
                    _viz.DrillUp(numberOfLevelsToDrillUp);
                }
            }
        }

        /// <summary>
        /// Takes two snapshots, one before and one after the title and description are written.
        /// Each snapshot is given a separately cloned Widget, so the later edit to _widget.Widget
        /// does not reach the "before" copy. Inside the editor the undo/redo pair re-applies a
        /// snapshot without a hard reload. On the dashboard, the delegate receives the old widget.
        /// </summary>
        public void WidgetTitleChanged(string newTitle, string newDescription)
        {
            SetWidgetDescription(newDescription);
            
            WidgetWrapper oldWidget = _widget.Clone();

            oldWidget.SetWidget((Widget)_widget.Widget.Clone());
            _widget.Widget.Title = newTitle;
            _widget.Widget.Description = newDescription;
            WidgetWrapper newWidget = _widget.Clone();
            newWidget.SetWidget((Widget)_widget.Widget.Clone());
            
            if (_isInEditorView)
            {
                if (EditorDelegate != null)
                {
                    ((WidgetEditorDelegate)EditorDelegate.Value).NotifyWidgetUpdated(false);
                    ((WidgetEditorDelegate)EditorDelegate.Value).AddUndoRedoChange(new ExecutionBlock(delegate
                    {
                        ApplyWidget(oldWidget, false);
                        NotifyWidgetUpdated(false);
                    }), new ExecutionBlock(delegate
                    {
                        ApplyWidget(newWidget, false);
                        NotifyWidgetUpdated(false);
                    }));
                }
            } 
            else if (DashboardDelegate != null)
            {
                DashboardDelegate.WidgetTitleChanged(oldWidget.Widget);
            }

            // A new description can change the header area's height, so the tile is laid out
            // again.
            TriggerSizeChanged();
        }

        private void NotifyWidgetUpdated(bool hardReload)
        {
            if(EditorDelegate != null)
            {
                ((WidgetEditorDelegate)EditorDelegate.Value).NotifyWidgetUpdated(hardReload);
            }
        }

        private void RefreshDashboardWidgets()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.RefreshWidgets();
            }
        }

        /// <summary>
        /// Prefers the resource item's title when the data source item wraps one. This name is
        /// shown as the subtitle of the plug empty state.
        /// </summary>
        private string GetDsItemNameFromWidget()
        {
            if (this._widget.Widget.DataSpec.DataSourceItem.ResourceItem != null)
            {
                return this._widget.Widget.DataSpec.DataSourceItem.ResourceItem.Title;
            }
            else
            {
                return this._widget.Widget.DataSpec.DataSourceItem.Title;
            }
        }

        /// <summary>
        /// Builds the overflow menu from feature flags. When no delegate is set, each flag defaults
        /// to allowed, except export to document, which needs a delegate to opt in. External
        /// widgets lose edit, rename, copy, duplicate and export to document. A disabled
        /// visualization loses edit, copy and duplicate. Refresh and Export appear only when
        /// maximized, Duplicate only when not maximized, and Delete only in edit mode and not
        /// maximized.
        /// </summary>
        private void ShowOverflowPopup()
        {
            SelectWidget();

            bool canEditWidget = FeaturesDelegate != null ? FeaturesDelegate.CanEdit() : true;
            bool canDeleteWidget = FeaturesDelegate != null ? FeaturesDelegate.CanDeleteWidget() : true;
            bool canCopyWidget = FeaturesDelegate != null ? FeaturesDelegate.CanCopy() : true;
            bool canDuplicateWidget = FeaturesDelegate != null ? FeaturesDelegate.CanDuplicate() : true;
            bool canExportWidgetToDocument = FeaturesDelegate != null && FeaturesDelegate.CanExportWidgetToDocument();
            bool showExportImage = FeaturesDelegate != null ? FeaturesDelegate.ShowExportImage() : true;
            bool showExportExcel = FeaturesDelegate != null ? FeaturesDelegate.ShowExportToExcel() : true;
            bool showExportPDF = FeaturesDelegate != null ? FeaturesDelegate.ShowExportToPDF() : true;
            bool showRefresh = FeaturesDelegate != null ? FeaturesDelegate.ShowRefresh() : true;
            bool isExternalWidget = _widget.IsExternalWidget;

            CPList items = new CPList();

            if (isExternalWidget)
            {
                canExportWidgetToDocument = false;
            }
            
            if (_widget.IsVisualizationDisabled)
            {
                canEditWidget = false;
                canCopyWidget = false;
                canDuplicateWidget = false;
            }

            if (canEditWidget && !isExternalWidget)
            {
                items.Add(new CPPopupListOpenItem(ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), null, delegate(object o)
                {
                    this.WidgetHeaderActionInvoked(EditAction, null);
                    return true;
                }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));
                items.Add(new CPPopupListItemSpacer(ContextId));
            }

            if (IsMaximized)
            {
                if (showRefresh)
                {
                    items.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetRefreshIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh), null, delegate(object obj)
                    {
                        WidgetHeaderActionInvoked(RefreshAction, null);
                        return true;
                    }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));
                }
            }

            if (canEditWidget && !isExternalWidget)
            {
                items.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetRenameIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Rename), null, delegate(object o)
                {
                    this.WidgetHeaderActionInvoked(RenameAction, null);
                    return true;
                }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupGeneric));
            }

            if (canCopyWidget && !isExternalWidget)
            {
                items.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetCopyIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Copy), null, delegate(object o)
                {
                    this.WidgetHeaderActionInvoked(CopyAction, null);
                    return true;
                }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));
            }

            // The Export submenu appears when at least one of the three export kinds is allowed.
            if (IsMaximized && (showExportExcel | showExportImage | showExportPDF))
            {
                // Returns false so the overflow popup stays open while the export submenu opens
                // beside this cell.
                items.Add(new CPPopupListDrillItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportTitle), EMIcons.Icons().GetExportIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Export), null, delegate(object o)
                {
                    ShowExportOptions(showExportExcel, showExportImage, showExportPDF, (CPPopupListViewCellBase)o);
                    return false;
                }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));
            }

            if (!IsMaximized & canEditWidget & canDuplicateWidget && !isExternalWidget)
            {
                items.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetDuplicateIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Duplicate), null, delegate(object o)
                {
                    this.WidgetHeaderActionInvoked(DuplicateAction, null);
                    return true;
                }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));
            }

            if (canExportWidgetToDocument)
            {
                items.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetExportIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportWidget), null, delegate(object o)
                {
                    this.WidgetHeaderActionInvoked(ExportDocAction, null);
                    return true;
                }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));
            }

            // Outside edit mode, the dashboard delegate and the utility may append extra items. A
            // separator is added first unless the list is empty or already ends with one, so two
            // separators never sit next to each other.
            if (!IsEditMode)
            {
                if (items.Count > 0 && items[items.Count - 1] is CPPopupListItemSpacer == false)
                {
                    items.Add(new CPPopupListItemSpacer(ContextId));
                }
                // A placeholder grid cell carrying the dashboard identifier as its Data, handed to
                // the delegate so its extra items know which dashboard they act on.
                var cell = new CPGridViewCellBase(ContextId, "dummyCell");
                cell.Data = _widget._dashboard.Identifier;

                DashboardDelegate.AddWidgetExtraMenuItems(items, cell, _widget._dashboard);

                // Runs before an extension item's own action: it suspends adornments on the widget
                // and closes the overflow popup.
                var prologue = new ExecutionBlock(() =>
                {
                    this._widget.SuspendAdornments = true;
                    CPPopupManager.Manager(ContextId).ClosePopup(_overflowPopupId, false);
                });

                RVUtility.Utility(ContextId).ExtendWidgetViewOverflowItems(_header.OverflowButton, items, _widget, prologue);
            }
            
            if (IsEditMode && canEditWidget && canDeleteWidget && !IsMaximized)
            {
                if (items.Count > 0)
                {
                    items.Add(new CPPopupListItemSpacer(ContextId));
                }

                // Returns false, so the popup does not close itself. The handler closes the
                // overflow popup explicitly after the delete.
                items.Add(new CPPopupListDeleteItem(ContextId, UIPathIcons.Icons().GetDeleteIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), null, delegate(object o)
                {
                    this.WidgetHeaderActionInvoked(DeleteAction, null);
                    CPPopupManager.Manager(ContextId).ClosePopup(_overflowPopupId, false);
                    return false;
                }).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDeleteAndJoin));
            }

            // When maximized, the popup is contained by the overflow button; otherwise by the
            // whole tile. It is anchored to the overflow button in both cases.
            CPViewBase popupContainer = null;

            if (IsMaximized)
            {
                popupContainer = _header.OverflowButton;
            }
            else
            {
                popupContainer = this;
            }
            if (FeaturesDelegate != null)
            {
                // The features delegate gets the last word and may return a different list.
                // Grouping then inserts the group separators before the list is shown.
                items = FeaturesDelegate.MenuOpening(ContextId, WidgetWrapper.Widget, items, "visualization", IsEditMode);
            }
            items = CPPopupManager.Manager(ContextId).PrepareListWithGroups(items);
            _overflowPopupId = CPPopupManager.ShowList(_header.OverflowButton, popupContainer, items, CPPopupPosition.Right);
        }

        /// <summary>
        /// Builds the export submenu next to the drill cell. PDF export is offered only when
        /// SdkUtility.IsEmbedded returns true, even if showExportPDF is set.
        /// </summary>
        private void ShowExportOptions(bool showExportExcel, bool showExportImage, bool showExportPDF, CPPopupListViewCellBase cell)
        {
            CPList items = new CPList();
            if (showExportImage)
            {
                items.Add(new CPPopupListItem(ContextId, EMContentIcons.Icons().GetImageIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportImage), null, delegate(object obj)
                {
                    WidgetHeaderActionInvoked(ExportImgAction, null);
                    return true;
                }));
            }
            if (showExportExcel)
            {
                items.Add(new CPPopupListItem(ContextId, EMDataSourceIcons.Icons().GetExcelIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportExcel), null,
                    GetExportMaximizedWidgetExcelBlock()));
            }
            if (showExportPDF && SdkUtility.IsEmbedded())
            {
                items.Add(new CPPopupListItem(ContextId, EMContentIcons.Icons().GetPdfIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportPDF), null,
                    GetExportMaximizedWidgetPDFBlock()));
            }
            _exportPopupId = CPPopupManager.ShowList(cell, cell, items, CPPopupPosition.Left);
        }

        /// <summary>
        /// Closes the overflow popup before exporting, so the export starts with the menu
        /// dismissed.
        /// </summary>
        private CancellableObjectBlock GetExportMaximizedWidgetExcelBlock()
        {            
            return new CancellableObjectBlock(delegate(object o)
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_overflowPopupId, false);
                ExportMaximizedWigetExcelInvoked();
                return true;
            });
        }

        private CancellableObjectBlock GetExportMaximizedWidgetPDFBlock()
        {
            return new CancellableObjectBlock(delegate(object o)
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_overflowPopupId, false);
                ExportMaximizedWigetPDFInvoked();
                return true;
            });
        }

        private void ExportMaximizedWigetExcelInvoked()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.ExportMaximizedWidgetToExcel();
            }
        }

        private void ExportMaximizedWigetPDFInvoked()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.ExportMaximizedWidgetToPDF();
            }
        }

        /// <summary>
        /// When forecasting is on, all post transformations are removed through ApplyUpdatedWidget,
        /// which also records undo. When it is off, two checks run in order, first on the widget
        /// and its data table and then on the data alone. Each failing check shows an alert and
        /// stops. When both pass, a densified 455×400 modal collects the options, and its callback
        /// logs, closes the modal and applies the updated widget.
        /// </summary>
        private void TriggerForecastingOption(bool enabled)
        {
            if (enabled)
            {
                RVAnalyticsUtility.Instance(ContextId).LogDisabledForecasting();
                var updatedWidget = DataSpevelviDex.RemoveAllPostTransformations(_widget.Widget);
                ApplyUpdatedWidget(updatedWidget);
            }
            else
            {
                if (!DashboardModelUtils.IsForecastingAvailable(_widget.Widget, _widget.Data == null ? null : _widget.Data.Table))
                {
                    CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastTimeSeriesErrorMsg),
                        null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    return;
                }
                if (!DashboardModelUtils.IsForecastingSupportedByData(_widget.Data == null ? null : _widget.Data.Table))
                {
                    CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastTimeSeriesNotEnoughDataErrorMsg),
                        null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    return;
                }

                // _widget.Data.Table is read directly here. The availability checks above are what
                // this step relies on to reject a missing table.
                var tsView = new TimeSeriesForecastViewController(ContextId, _widget.Widget, _widget.Data.Table, (updatedWidget) =>
                                                                                                 {
                                                                                                     RVAnalyticsUtility.Instance(ContextId).LogEnabledForecasting();
                                                                                                     CPPopupManager.Manager(ContextId).ClosePopup(_popupId);
                                                                                                     ApplyUpdatedWidget((Widget)updatedWidget);
                                                                                                 });
                _popupId = CPPopupManager.ShowModalDialog(this, tsView, true, NativeUIUtility.Utility().Densify(455), NativeUIUtility.Utility().Densify(400));
            }
        }

        /// <summary>
        /// Same on/off pattern as forecasting. Bubble and scatter charts get a default regression
        /// built from the data table without any dialog. Other types open a densified 300×300
        /// options modal whose callback applies the result.
        /// </summary>
        private void TriggerLinearRegressionOption(bool enabled)
        {
            if (enabled)
            {
                RVAnalyticsUtility.Instance(ContextId).LogDisabledLinearRegression();
                var updatedWidget = DataSpevelviDex.RemoveAllPostTransformations(_widget.Widget);
                ApplyUpdatedWidget(updatedWidget);
            }
            else
            {
                if (!DashboardModelUtils.IsLinearRegressionAvailable(_widget.Widget, _widget.Data == null ? null : _widget.Data.Table))
                {
                    CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastLinearRegressionErrorMsg),
                        null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    return;
                }

                VisualizationType visualizationType = VisualizationHelper.ResolveType(_widget.Widget.VisualizationSettings);
                //Create default linear regression for Bubble Chart and Scatter Chart
                if (visualizationType == VisualizationType.BubbleChart 
                    || visualizationType == VisualizationType.ScatterChart)
                {
                    RVAnalyticsUtility.Instance(ContextId).LogEnabledLinearRegression();
                    Widget updatedWidget = DataSpevelviDex.AddDefaultLinearRegression(_widget.Widget, _widget.Data.Table);
                    ApplyUpdatedWidget(updatedWidget);
                }
                else //For other visualizations show popup for options
                {
                    var lrView = new LinearRegressionForecastViewController(ContextId, _widget.Widget,
                                                                            (updatedWidget) =>
                                                                            {
                                                                                RVAnalyticsUtility.Instance(ContextId).LogEnabledLinearRegression();
                                                                                CPPopupManager.Manager(this.ContextId).ClosePopup(this._popupId);
                                                                                ApplyUpdatedWidget((Widget)updatedWidget);
                                                                            });
                    _popupId = CPPopupManager.ShowModalDialog(this, lrView, true, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(300));
                }
            }
        }

        /// <summary>
        /// Turning outliers on has no dialog: after the availability check, AddDefaultOutliers
        /// toggles the setting based on the widget's current state.
        /// </summary>
        private void TriggerOutliersOption(bool enabled)
        {
            if (enabled)
            {
                RVAnalyticsUtility.Instance(ContextId).LogDisabledOutliers();
                var updatedWidget = DataSpevelviDex.RemoveAllPostTransformations(_widget.Widget);
                ApplyUpdatedWidget(updatedWidget);
            }
            else
            {
                if (!DashboardModelUtils.IsOutliersAvailable(_widget.Widget, _widget.Data == null ? null : _widget.Data.Table))
                {
                    CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastDetectOutliersErrorMsg),
                        null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    return;
                }

                AddDefaultOutliers();
            }
        }

        /// <summary>
        /// Adds one checkable item per statistical function that the helper allows for the initial
        /// type and the resolved current type. Each item's check state reflects whether that
        /// function is already on. No popup opens when nothing qualifies.
        /// </summary>
        public void ShowAdvancedAnalyticsPopup(CPViewBase relativeView)
        {
            CPList items = new CPList();
            if (VisualizationHelper.IsForecastingOptionAvailableForVisualizationType(_widget.InitialWidgetType, VisualizationHelper.ResolveType(_widget.Widget.VisualizationSettings)))
            {
                var enabled = DataSpevelviDex.IsForecastingEnabled(_widget.Widget);
                var tsItem = new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastTimeSeries), enabled, null, delegate(object o)
                {
                    WidgetHeaderActionInvoked(ForecastTimeAction, null);
                    return true;
                }, true);
                items.Add(tsItem);
            }

            if (VisualizationHelper.IsLinearRegressionOptionAvailableForVisualizationType(_widget.InitialWidgetType, VisualizationHelper.ResolveType(_widget.Widget.VisualizationSettings)))
            {
                var enabled = DataSpevelviDex.IsLinearRegressionEnabled(_widget.Widget);
                var lrItem = new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastLinearRegression), enabled, null, delegate(object o)
                {
                    WidgetHeaderActionInvoked(ForecastLinearAction, null);
                    return true;
                }, true);
                items.Add(lrItem);
            }

            if (VisualizationHelper.IsOutliersOptionAvailableForVisualizationType(_widget.InitialWidgetType, VisualizationHelper.ResolveType(_widget.Widget.VisualizationSettings)))
            {
                var enabled = DataSpevelviDex.IsOutliersEnabled(_widget.Widget);
                var olItem = new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastDetectOutliers), enabled, null, delegate(object o)
                {
                    WidgetHeaderActionInvoked(ForecastOutliersAction, null);
                    return true;
                }, true);
                items.Add(olItem);
            }

            if (items.Count > 0)
            {
                CPPopupManager.ShowList(relativeView, relativeView, items, CPPopupPosition.Right, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StatisticalFunctions));
            }
        }

        /// <summary>
        /// Text boxes are edited on a clone in the rich text editor. On commit, the wrapper takes
        /// the new widget, the dashboard copy is updated, undo is recorded without a data-source
        /// snapshot, and the editor is treated as saved. Data widgets open the full editor. When a
        /// restoredWidget is given, its MetadataId is used to resolve catalog metadata.
        /// </summary>
        public void EditWidget(Widget restoredWidget)
        {
            if (_widget.WidgetType == VisualizationType.TextBox)
            {
                RPEditorTextVisualization.Show(
                    RVUtility.RootView(ContextId) != null ? RVUtility.RootView(ContextId) : this, 
                    (Widget)_widget.Widget.Clone(), 
                    this.Theme,
                    delegate(object obj)
                    {
                        WidgetWrapper oldWidget = _widget.Clone();
                        _widget.SetWidget((Widget)obj);
                        _widget.UpdateWidgetInDashboard();
                        AddUndoRedoForEdit(oldWidget, null, _widget.Clone());
                        WidgetEditorClosed(true);
                    });
            }
            else
            {
                string itemWithMetaDataId = restoredWidget == null ? _widget.Widget.MetadataId : restoredWidget.MetadataId;

                if (SdkUtility.IsEmbedded())
                {
                    // In embedded mode, a grid paged beyond page 1 is first reset to page 1 and
                    // reloaded, and the editor opens only after that load succeeds. A load error
                    // is shown as a notification and the editor is not opened.
                    if (_widget.WidgetType == VisualizationType.Grid && _widget.PagingEnabled && _widget.PagingCurrentPage > 1)
                    {
                        _widget.ResetPagingPosition();
                        _widget.LoadDataFromDataLayer(false, delegate
                        {
                            EditDataWidget(restoredWidget, null);
                        }, delegate(ReportPlusError error)
                        {
                            if (error != null && error.ErrorMessage != null)
                            {
                                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), error.ErrorMessage);
                            }                            
                        });
                    }
                    else
                    {
                        EditDataWidget(restoredWidget, null);
                    }
                }
                else
                {
                    // Outside embedded mode, catalog metadata is resolved asynchronously and
                    // handed to the editor when it arrives.
                    RVUtility.Utility(ContextId).ResolveCatalogItemMetadataAndRun(itemWithMetaDataId, new ObjectBlock(delegate(object o)
                    {                     
                        EditDataWidget(restoredWidget, (ICatalogItemMetadata)o);
                    }));
                }
            }
        }

        /// <summary>
        /// The delegate may cancel opening by returning an object whose Cancel is set. A raw-data
        /// view is switched back to its initial type, without animation, before editing, so the
        /// editor starts from the real visualization settings. When restoredWidget is given, the
        /// editor receives a cloned wrapper holding it, so _widget is unchanged until the user
        /// saves.
        /// </summary>
        private void EditDataWidget(Widget restoredWidget, ICatalogItemMetadata itemMetadata)
        {
            var returnValue = DashboardDelegate == null ? null : DashboardDelegate.WidgetEditorOpening(false, _widget.Widget);
            if (returnValue != null && returnValue.Cancel)
            {
                return;
            }

            if (DashboardDelegate != null)
            {
                DashboardDelegate.WidgetEditorOpened(false, _widget.Widget);
            }

            if (_widget.WidgetType == VisualizationType.RawData)
            {
                HandleVizChanged(_widget.InitialWidgetType, false, false);
            }

            bool isConflicted = false;

            if (DashboardDelegate != null)
            {
                DashboardDelegate.WidgetPutInEditMode(restoredWidget != null ? restoredWidget : _widget.Widget);
                isConflicted = DashboardDelegate.HasConflictedDashboard();
            }

            // Makes the settings' type match the current WidgetType, which can differ from the
            // initial type after a change-visualization.
            VisualizationHelper.UpdateSettingsType(_widget.Widget.VisualizationSettings, _widget.WidgetType);

            WidgetWrapper wrapper = _widget;

            if (restoredWidget != null)
            {
                wrapper = _widget.Clone();
                wrapper.SetWidget(restoredWidget);
            }

            // XMLA metadata from the catalog is merged into the widget being edited before the
            // editor opens.
            if (itemMetadata != null && itemMetadata.XmlaMetadata != null)
            {
                RVCatalogMetadataUtils.UpdateXmlaMetadataInWidget(wrapper.Widget, itemMetadata.XmlaMetadata);
            }
            wrapper.ItemMetadata = itemMetadata;
            
            RPDashboardEditorView editor = new RPDashboardEditorView(dataClientFactory, ContextId, _fullPath, wrapper, FeaturesDelegate, wrapper._dashboard.DataSources, isConflicted,
                                                                 delegate(object updatedWidgetObject)
                                                                 {
                                                                    // The save callback copies the dashboard's
                                                                    // data-source list before the update, so undo can
                                                                    // restore it. It snapshots the old widget, copies
                                                                    // the edited wrapper into _widget, records
                                                                    // undo/redo, re-applies the theme and tells the
                                                                    // quick filters and the dashboard about the changes.
                                                                    CPList usedDataSources = ArrayUtility.CopyCPList(_widget._dashboard.DataSources);
                                                                    WidgetWrapper updatedWidget = (WidgetWrapper)updatedWidgetObject;
                                                                    WidgetWrapper oldWidget = _widget.Clone();
                                                                    oldWidget.SetWidget((Widget)_widget.Widget.Clone());
                                                                    _widget.Copy(updatedWidget);
                                                                    AddUndoRedoForEdit(oldWidget, usedDataSources, updatedWidget);
                                                                    ApplyTheme();
                                                                    if (_quickFiltersGrid != null)
                                                                    {
                                                                        _quickFiltersGrid.UpdateWidget(_widget.Widget);
                                                                    }

                                                                    if (DashboardDelegate != null)
                                                                    {
                                                                        DashboardDelegate.UpdateGlobalFilters();
                                                                        if (updatedWidget.UpdatedDataSources != null)
                                                                        {
                                                                            DashboardDelegate.UpdateDataSources(updatedWidget.UpdatedDataSources);
                                                                        }
                                                                    }
                                                                 },
                                                                delegate
                                                                {
                                                                    // Lets the dashboard veto closing the editor.
                                                                    // Without a delegate, the callback returns null.
                                                                    return DashboardDelegate == null ? null : DashboardDelegate.WidgetEditorClosing(false, _widget.Widget);
                                                                },
                                                                delegate(bool saved)
                                                                {
                                                                    WidgetEditorClosed(saved);
                                                                });
            ShowWidgetEditorView(_header.GetRelativeViewForEditorView(), editor);
        }

        /// <summary>
        /// The dashboard hosts the editor when a delegate exists; otherwise it opens as a modal
        /// without a navigation bar. CloseWidgetEditorView makes the same choice, so the two must
        /// stay paired.
        /// </summary>
        private void ShowWidgetEditorView(CPViewBase relativeView, CPViewBase editorView)
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.ShowWidgetEditorView(relativeView, editorView);
            }
            else
            {
                _editorPopupId = CPPopupManager.ShowModalDialogWithViewNoNavbar(relativeView, editorView, true);
            }
        }

        private void CloseWidgetEditorView()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.CloseWidgetEditorView();
            }
            else
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_editorPopupId);
            }
        }

        /// <summary>
        /// A save triggers a hard refresh, which rebuilds the visualization. The error state is
        /// cleared only when saved and the widget is no longer in its empty state, and the delegate
        /// is then told about the update and the close.
        /// </summary>
        private void WidgetEditorClosed(bool saved)
        {
            CloseWidgetEditorView();
            Refresh(saved);
            if (saved && !_widget.WidgetIsEmptyState())
            {
                _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;
                LayoutContent();
            }
            if (DashboardDelegate != null)
            {
                DashboardDelegate.WidgetUpdated(_widget.Widget);
                DashboardDelegate.WidgetEditorClosed(false, _widget.Widget, saved);
            }
        }

        public void CopyWidget()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.WidgetCopied(_widget.Widget);
            }
        }

        private void DuplicateWidget()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.WidgetDuplicated(_widget.Widget);
            }
        }

        
        private void ExportWidgetToDocument()
        {
            if(DashboardDelegate != null)
            {
                DashboardDelegate.ExportWidgetToDocument(_widget.Widget);
            }
        }

        /// <summary>
        /// The undo and redo closures re-apply snapshots with a hard reload. A null prevDataSources
        /// means undo leaves the dashboard's data sources alone. DashboardDelegate takes
        /// precedence; the editor path does not restore data sources.
        /// </summary>
        private void AddUndoRedoForEdit(WidgetWrapper prevWidget, CPList prevDataSources, WidgetWrapper updatedWidget)
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.AddUndoRedoChange(new ExecutionBlock(delegate
                {
                    ApplyWidget(prevWidget, true);
                    if (prevDataSources != null)
                    {
                        DashboardDelegate.UpdateDataSources(prevDataSources);
                    }
                }), new ExecutionBlock(delegate
                {
                    ApplyWidget(updatedWidget, true);
                    if (updatedWidget.UpdatedDataSources != null)
                    {
                        DashboardDelegate.UpdateDataSources(updatedWidget.UpdatedDataSources);
                    }
                }));
            }
            else if (EditorDelegate != null)
            {
                ((WidgetEditorDelegate)EditorDelegate.Value).AddUndoRedoChange(new ExecutionBlock(delegate
                {
                    ApplyWidget(prevWidget, true);
                }), new ExecutionBlock(delegate
                {
                    ApplyWidget(updatedWidget, true);
                }));
            }
        }

        /// <summary>
        /// Copies the snapshot into the existing _widget instead of replacing the reference, so the
        /// wrapper held by this view and its header stays the same object. It then refreshes.
        /// </summary>
        private void ApplyWidget(WidgetWrapper w, bool hardReload)
        {
            _widget.Copy(w);
            this.Refresh(hardReload);
        }

        private void DeleteWidget()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.WidgetDeleted(_widget.Widget);
            }
        }

        /// <summary>
        /// Turns outliers off when they are on, by removing all post transformations. Otherwise it
        /// adds the default outliers computed from the current data table.
        /// </summary>
        private void AddDefaultOutliers()
        {
            Widget updatedWidget;
            
            if (DataSpevelviDex.IsOutliersEnabled(_widget.Widget))
            {
                RVAnalyticsUtility.Instance(ContextId).LogDisabledOutliers();
                updatedWidget = DataSpevelviDex.RemoveAllPostTransformations(_widget.Widget);
            }
            else
            {
                RVAnalyticsUtility.Instance(ContextId).LogEnabledOutliers();
                updatedWidget = DataSpevelviDex.AddDefaultOutliers(_widget.Widget, _widget.Data.Table);
            }

            ApplyUpdatedWidget(updatedWidget);
        }

        private void ApplyUpdatedWidget(Widget updatedWidget)
        {
            ApplyUpdatedWidget(updatedWidget, true);
        }
        
        /// <summary>
        /// The updated Widget brings only the model, so the wrapper clone takes WidgetType,
        /// InitialWidgetType and InitialVisualizationSettings from the current wrapper. The undo
        /// snapshot is taken before Copy overwrites _widget. Afterwards only this widget is
        /// reloaded, through the dashboard, or through the editor when there is no dashboard
        /// delegate.
        /// </summary>
        private void ApplyUpdatedWidget(Widget updatedWidget, bool addUndoRedo)
        {
            WidgetWrapper updatedWrapper = _widget.Clone();
            updatedWrapper.SetWidget(updatedWidget);
            updatedWrapper.WidgetType = _widget.WidgetType;
            updatedWrapper.InitialWidgetType = _widget.InitialWidgetType;
            updatedWrapper.InitialVisualizationSettings = _widget.InitialVisualizationSettings;      
            if (addUndoRedo)
            {
                WidgetWrapper oldWidget = _widget.Clone();
                oldWidget.SetWidget((Widget)_widget.Widget.Clone());
                AddUndoRedoForEdit(oldWidget, null, updatedWrapper);
            }
            _widget.Copy(updatedWrapper);            
            if (_quickFiltersGrid != null)
            {
                _quickFiltersGrid.UpdateWidget(updatedWidget);
            }

            if (DashboardDelegate != null)
            {
                CPList widgets = new CPList();
                widgets.Add(updatedWidget);
                DashboardDelegate.UpdateWidgetsData(widgets);
            }
            else if (EditorDelegate != null)
            {
                ((WidgetEditorDelegate)EditorDelegate.Value).ReloadWidgetData();
            }
        }

        /// <summary>
        /// Resets both visualizations when present. A hard reset is passed straight through to each
        /// visualization.
        /// </summary>
        public void ResetWidget(bool hard)
        {
            if (_viz != null)
            {
                _viz.ResetVisualization(hard);
            }
            if (_rawDataViz != null)
            {
                _rawDataViz.ResetVisualization(hard);
            }
        }

        /// <summary>
        /// Toggles between the raw grid and the initial type with animation requested but without
        /// resetting the load animation, then refreshes the header icons to match.
        /// </summary>
        public void FlipGrid()
        {
            if (!_displayingRawData)
            {
                HandleVizChanged(VisualizationType.RawData, false, true);
            }
            else
            {
                HandleVizChanged(_widget.InitialWidgetType, false, true);
            }

            _header.UpdateIcons();
        }

        /// <summary>
        /// ShowFlipGrid and HideFlipGrid are idempotent: each acts only when the raw grid is not
        /// already in the requested state.
        /// </summary>
        public void ShowFlipGrid(bool animate)
        {
            if (!_displayingRawData)
            {
                HandleVizChanged(VisualizationType.RawData, false, animate);
            }
        }

        public void HideFlipGrid(bool animate)
        {
            if (_displayingRawData)
            {
                HandleVizChanged(_widget.InitialWidgetType, false, animate);
            }
        }

        /// <summary>
        /// The "original" footer appears only after the type has been changed. A raw-data option is
        /// offered unless the initial type is Pivot. The remaining options come from
        /// GetVisualizationItems, in a four-column grid anchored to the change-viz button. Each
        /// option's callback returns true when its type is already current or the switch ran, since
        /// both of HandleVizChanged's return points return true.
        /// </summary>
        private void ShowChangeVizPopup()
        {
            RVOnboardingUtility.Utility(ContextId).TurnOffBubble(RVOnboardingBubbleType.ChangeVisualization);
            CPList items = new CPList();
            CPList visualizationItems = GetVisualizationItems();

            if (visualizationItems != null)
            {
                ChangeVisualizationFooter popupFooter = null;
                
                if (_widget.InitialWidgetType != _widget.WidgetType)
                {
                    popupFooter = new ChangeVisualizationFooter(ContextId, new PointExecutionBlock(delegate(double x, double y)
                    {
                        HandleVizChanged(_widget.InitialWidgetType, true, true);
                     
                        CloseChangeVizPopup();
                    }));  
                }

                if (_widget.InitialWidgetType != VisualizationType.Pivot)
                {
                    // The raw-data option asks the delegate for the Grid configuration but selects
                    // RawData, and it closes the popup itself before switching.
                    var rawDataConfiguration = FeaturesDelegate != null ? FeaturesDelegate.GetChartTypeConfigurations(VisualizationType.Grid, null) : null;
                    items.Add(new RPPopupListItem(rawDataConfiguration, ContextId, VizIcons.Icons().GetGridVisualizationIcon(ContextId, false), ColorUtility.CreateColor(255, 187, 187, 187), null, VisualizationType.RawData == _widget.WidgetType, CPPopupListItemSelectionMode.Radio, VisualizationHelper.UniqueIdentifier(VisualizationType.RawData), new CancellableObjectBlock(vizType =>
                    {
                        var newVisualizationType = VisualizationHelper.ResolveTypeWithUID((String)vizType);
                        CloseChangeVizPopup();
                        if (newVisualizationType == _widget.WidgetType || this.HandleVizChanged(newVisualizationType, true, true)) {
                            return true;
                        } else {
                            return false;
                        }
                    })));
                }
                for (var i = 0; i < visualizationItems.Count; i++)
                {
                    var type = VisualizationHelper.ResolveTypeWithUID((string)visualizationItems[i]);
                    var chartTypeConfiguration = FeaturesDelegate != null ? FeaturesDelegate.GetChartTypeConfigurations(type, null) : null;
                    items.Add(new RPPopupListItem(chartTypeConfiguration, ContextId, VisualizationHelper.ResolveVisualizationIcon(ContextId, type), -1, null, type == _widget.WidgetType, CPPopupListItemSelectionMode.Radio, VisualizationHelper.UniqueIdentifier(type), new CancellableObjectBlock(vizType =>
                    {
                        var newVisualizationType = VisualizationHelper.ResolveTypeWithUID((String)vizType);
                        return (newVisualizationType == _widget.WidgetType || this.HandleVizChanged(newVisualizationType, true, true));
                    })));
                }

                _changeVizPopupContainerId = CPPopupManager.ShowGrid(_header.ChangeVizButton, _header.ChangeVizButton, items, 4, CPPopupPosition.Right, new CPPopupHeader(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GeneralVisualizations)), -1, -1, popupFooter);
            }
        }

        private void CloseChangeVizPopup()
        {
            if (_changeVizPopupContainerId != null)
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_changeVizPopupContainerId, true);
                _changeVizPopupContainerId = null;
            }
        }

        /// <summary>
        /// When the current result was produced with statistical functions that the target type
        /// cannot show, the post transformations are removed and data reloads, and the type does
        /// not change. Otherwise a new visualization is configured, both old ones are unloaded and
        /// detached, and the widget's settings are chosen.
        /// </summary>
        private bool HandleVizChanged(VisualizationType vizType, bool resetAnimation, bool animate)
        {
            if (_widget != null && _widget.Data != null && DataTableResultHelper.IsResultWithStatisticalFunctions(_widget.Widget, _widget.Data) &&
                !DataTableResultHelper.IsResultSupportedByVisualization(_widget.Data, vizType))
            {
                var updatedWidget = DataSpevelviDex.RemoveAllPostTransformations(_widget.Widget);
                ApplyUpdatedWidget(updatedWidget);
                return true;
            }

            BaseVisualization vizReference = VisualizationHelper.CreateVisualization(ContextId, vizType);
            
            vizReference.IsInEditorView = _isInEditorView;
            vizReference.IsMaximized = this.IsMaximized;
            vizReference.WidgetClickedBlock = this.WidgetClickedBlock;
            vizReference.TooltipShowingBlock = this.TooltipShowingBlock;
            vizReference.WidgetLinkingBlock = this.WidgetLinkingBlock;
            vizReference.WidgetLinkingUrlBlock = this.WidgetLinkingUrlBlock;
            vizReference.WatermarkType = FeaturesDelegate == null ? DashboardWatermarkType.None : FeaturesDelegate.WatermarkType;
            // StateChanged is called after the maximized and editor flags are copied, so the new
            // visualization starts in the same state as the tile.
            vizReference.StateChanged();

            if (_rawDataViz != null)
            {
                _rawDataViz.Unload();
                RemoveSubview(_rawDataViz);
                _rawDataViz = null;
            }

            if (_viz != null)
            {
                _viz.Unload();
                RemoveSubview(_viz);
                _viz = null;
            }
            
            // Grid and raw-data visualizations get the wrapper's client-side column sorts, so
            // sorting survives a switch between them.
            if (vizReference != null && (vizType == VisualizationType.RawData || vizType == VisualizationType.Grid))
            {
                ((GridVisualization)vizReference).SetClientSorts(_widget.GridColumnSorts);
            }
                    
            // resetAnimation true clears AlreadyLoaded, so the new visualization plays its load
            // animation.
            _widget.AlreadyLoaded = !resetAnimation;
            _widget.WidgetType = vizType;

            // A Pivot widget changed to another non-raw type gets fresh chart settings for that
            // type, cast to ChartVisualizationSettings. Other non-raw types get the saved initial
            // settings back, and raw data gets the fixed grid settings.
            if (_widget.InitialWidgetType == VisualizationType.Pivot && vizType != VisualizationType.RawData && _widget.InitialWidgetType != vizType)
            {
                ChartVisualizationSettings updatedSettings = (ChartVisualizationSettings)VisualizationHelper.CreateSettings(vizType);
                _widget.Widget.VisualizationSettings = updatedSettings;
            }
            else if (vizType != VisualizationType.RawData)
            {
                _widget.Widget.VisualizationSettings = _widget.InitialVisualizationSettings;
            }
            else
            {
                _widget.Widget.VisualizationSettings = _rawDataSettings;
                // Marks the raw grid as visible. The old raw view is already detached, and
                // SizeChanged applies this flag to the new _rawDataViz once it is attached.
                ChangeRawDataVisibility(false);
            }
          
            _hidingRawData = false;
            if (vizType == VisualizationType.RawData)
            {
                _displayingRawData = true;
                _rawDataViz = vizReference;
            }
            else
            {
                if (_displayingRawData)
                {
                    _hidingRawData = true;
                }

                _displayingRawData = false;
                _viz = vizReference;
            }

            UIUtility.SetAccessibilityName(vizReference, "WidgetData");
            AddSubview(vizReference);

            // _viz is non-null here only for a non-raw switch. Bringing it to the front keeps it
            // above the raw grid.
            if (_viz != null)
            {
                _viz.BringToFront();
            }

            // The widget is bound before layout, so LayoutContent measures a visualization that
            // already has its data and settings.
            vizReference.SetWidget(_widget);
            LayoutContent();

            if (vizType == VisualizationType.Image && _widget.Resource != null)
            {
                _viz.LoadAsset();
            }

            // Newly added visualizations sit above the blocking layer until it is brought forward
            // again.
            _interactionBlockingView.BringToFront();

            if (_displayingRawData || _hidingRawData)
            {
                AnimateFlipGridChange(animate);
            }
            _header.IsShowingRawData = _displayingRawData;
            _header.UpdateIcons();
            return true;
        }

        /// <summary>
        /// A hard reload rebuilds the visualization at its initial type with no animation. A soft
        /// reload re-reads settings, unless the raw grid is visible, and re-lays out. With only a
        /// raw grid present, the raw settings are reassigned and re-bound. In every case the quick
        /// filters rebuild their snapshot list.
        /// </summary>
        public void Refresh(bool hardReload)
        {
            if (_viz != null)
            {
                _viz.ClosePopup(false);

                if (hardReload)
                {
                    this.UpdateHeader(true);
                    this.HandleVizChanged(_widget.InitialWidgetType, true, false);
                }
                else
                {
                    if (!_rawDataIsVisible)
                    {
                        _viz.RefreshSettings();
                    }
                    UpdateHeader(true);
                    LayoutContent();
                }
            } else if (_rawDataViz != null)
            {
                _widget.Widget.VisualizationSettings = _rawDataSettings;
                _rawDataViz.SetWidget(_widget);
            }

            if (_quickFiltersGrid != null)
            {
                _quickFiltersGrid.CreateFilterSnapshotList(false);
            }
        }

        /// <summary>
        /// Drops the binding and the main visualization. _rawDataViz and the header are left as
        /// they are.
        /// </summary>
        public void Reset()
        {
            _widget = null;

            if (_viz != null)
            {
                this.RemoveSubview(_viz);
                _viz.Unload();
                _viz = null;
            }
        }

        /// <summary>
        /// Binding the same wrapper again is a no-op. Header, theme, link icon, loading indicator
        /// and error-view themes are set first. Then one of error, data, resource or pending
        /// loading is dispatched, in that priority. A new visualization is built when the model id
        /// changes, or when the type changes while a visualization exists. Otherwise a different
        /// wrapper object is just re-bound to the existing one.
        /// </summary>
        public void SetWidget(WidgetWrapper w)
        {
            if (this._widget == w)
            {
                return;
            }

            var prevID = "";
            var prevViz = VisualizationType.RawData;
            WidgetWrapper prevWidget = this._widget;

            if (this._widget != null)
            {
                prevID = _widget.Widget.Id;
                prevViz = _widget.WidgetType;
            }

            this._widget = w;
            this._widget.WidgetDelegate = this;
            this._header.SetWidget(w);
            this._header.SetTitleIsVisible(w.Widget.IsTitleVisible);
            this._header.SetDashboardTitle(_widget._dashboard.Title);
            _hasMaximizeLink = DashboardLinkingHelper.HasMaximizeDashboardLink(_widget.Widget);
            // Tiles with a maximize link keep the blocking layer even on hover, so a click always
            // reaches WidgetClicked and opens the link.
            _interactionBlockingView.CanHideOnMouseEnter = !IsEditMode && !_hasMaximizeLink;

            this.ApplyTheme();

            if (_hasMaximizeLink)
            {
                _header.SetMinimizedActionIcon(EMIcons.Icons().GetLinkIcon(), CurrentTheme.AccentColor.Color);
            }

           _widgetLabelErrorState.SetTheme(DashboardThemeManager.Manager(base.ContextId).GetTheme(_widget.ThemeId));
           _widgetButtonErrorState.SetTheme(DashboardThemeManager.Manager(base.ContextId).GetTheme(_widget.ThemeId));
            // Widgets whose data source item carries the long-load property get a replacement
            // loading indicator that shows a "may take time" message. Its cancel behaviour is the
            // same as the constructor's.
            if (WidgetMayTakeLongTimeToLoad())
            {
                CPViewBase loadingContainer = _loadingIndicatorContainer;
                loadingContainer.RemoveSubview(_loadingIndicator);
                _loadingIndicator = new ProgressDisplayView(ContextId, true, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadingMayTakeTime), _cancelLoadingSizingGuide, new ExecutionBlock(delegate {
                    ToggleLoadingIndicator(false, true);
                    this._widget.DataLoadCancelled = true;
                    if (EditorDelegate != null)
                    {
                        ((WidgetEditorDelegate)EditorDelegate.Value).CancelReloadData();
                    }
                }));
                loadingContainer.AddSubview(_loadingIndicator);
            }

            // Without data, the header shows only the widget title. UpdateHeader builds the full
            // drill breadcrumb once data arrives.
            if (_widget.Data == null)
            {
                CPList labelParts = new CPList();
                labelParts.Add(GetWidgetTitleLabelPart());
                _header.SetLabelParts(labelParts, true);
                UpdateHeaderAccessibilityName(labelParts);
            }

            if (!_providerNotSupported)
            {
                if (_widget.Error != null)
                {
                    ErrorReceived(_widget.Error);
                }
                else if (_widget.Data != null)
                {
                    DataReceived(false);
                }
                else if (_widget.Resource != null)
                {
                    ResourceReceived();
                }
                else if (_showInitialLoading)
                {
                    _loading = true;
                }
            }

            // Resource-based widgets, such as images, have no quick filters and show the view-data
            // button instead.
            if (_widget.Widget.DataSpec != null && (_widget.Widget.DataSpec is ResourceDataSpec))
            {
                HideQuickFilters();

                _header.ToggleViewDataButton(true);
            }
            else
            {
                ShowQuickFilters();
            }

            if (!prevID.Equals(_widget.Widget.Id) || (_viz != null && prevViz != w.WidgetType))
            {
                // The load animation resets only when no visualization existed before and
                // animations are enabled.
                this.HandleVizChanged(w.WidgetType, _viz == null && !DisableVizAnimations, !DisableVizAnimations);
            }
            else if (prevWidget != null && prevWidget != _widget && _viz != null)
            {
                _viz.SetWidget(_widget);
            }

            CheckIfFlipGridEnabled();

            if (_templateMode)
            {
                EnsurePlaceholder();
            }

            // The next layout after binding will not run the flip-grid animation.
            _preventRawDataAnimation = true;
        }

        public void SetDashboardFiltersUpdatedBlock(ApplyFiltersBlock block)
        {
            _dashboardFiltersApplyBlock = block;
        }

        public void OnApplyDashboardFilter(FilterInfoSnapshot snapshot)
        {
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.OnApplyFilter(snapshot);
            }
        }

        public BaseVisualization GetViz()
        {            
            return _viz;
        }

        public string GetWidgetId()
        {
            if (_widget != null && _widget.Widget != null)
            {
                return _widget.Widget.Id;
            }

            return null;
        }

        public WidgetWrapper WidgetWrapper
        {
            get
            {
                return _widget;
            }
        }

        /// <summary>
        /// Returns null when the store has nothing for the initial type, and callers then offer no
        /// change-visualization popup. Otherwise items are filtered through the delegate, and all
        /// items are kept when no delegate exists.
        /// </summary>
        private CPList GetVisualizationItems()
        {
            CPList visualizationItems = VisualizationStore.Instance.GetVisualizationItems(_widget.InitialWidgetType);

            if (visualizationItems == null)
            {
                return null;
            }

            CPList availableVisualizations = new CPList();

            int currentEnabledVisualizationItemsCount = visualizationItems.Count;

            for (int i = 0; i < currentEnabledVisualizationItemsCount; i++)
            {
                if (FeaturesDelegate == null || FeaturesDelegate.IsVisualizationTypeEnabled((string)visualizationItems[i]))
                {
                    availableVisualizations.Add(visualizationItems[i]);
                }    
            }

            return availableVisualizations;
        }

        /// <summary>
        /// Decides whether change-visualization and flip-grid may be offered, and never leaves both
        /// true. With no data the previous values stay. A Pivot widget without category data gets
        /// neither. When alternative types exist, only change-visualization is on. When none exist,
        /// flip-grid is on unless the initial type is Grid.
        /// </summary>
        private void CheckIfFlipGridEnabled()
        {
            if (HideHeaderTools)
            {
                _changeVizEnabled = false;
                _flipGridEnabled = false;
                return;
            }

            if (_widget.Data != null)
            {
                _gridVizCanChangeToCategoryViz = _widget.InitialWidgetType == VisualizationType.Pivot && _widget.Data.Table.GetDimensionColumnCount() > 0 && _widget.Data.Table.RowCount > 0;

                CPList visualizationItems = GetVisualizationItems();

                if (visualizationItems != null && visualizationItems.Count > 0)
                {
                    if (_widget.InitialWidgetType == VisualizationType.Pivot && !_gridVizCanChangeToCategoryViz)
                    {
                        _changeVizEnabled = false;
                        _flipGridEnabled = false;
                    }
                    else
                    {
                        _changeVizEnabled = true;
                        _flipGridEnabled = false;
                    }
                }
                else
                {
                    _flipGridEnabled = _widget.InitialWidgetType != VisualizationType.Grid;
                    _changeVizEnabled = false;
                }
            }
        }

        public void RetrievingData(bool hideVisualization) {
            this.RetrievingData(hideVisualization, false);
        }

        /// <summary>
        /// Prepares for a reload: it clears the cancel and loaded flags, drops the data unless
        /// maintainData is set, soft-resets the visualizations, clears any error and shows the
        /// spinner. hideVisualization decides whether the old content stays visible underneath.
        /// </summary>
        public void RetrievingData(bool hideVisualization, bool maintainData)
        {
            _widget.DataLoadCancelled = false;
            _widget.AlreadyLoaded = false;
            if (!maintainData)
            {
                _widget.Data = null;
            }
            ResetWidget(false);
            HideErrorMessage();
            _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;
            ToggleLoadingIndicator(true, hideVisualization);
            LayoutContent();
        }

        /// <summary>
        /// True only when the data source item has the long-load property and it is set to true.
        /// </summary>
        private bool WidgetMayTakeLongTimeToLoad()
        {
            if (_widget != null && _widget.Widget != null && _widget.Widget.DataSpec != null && _widget.Widget.DataSpec.DataSourceItem != null)
            {
                BaseDataSourceItem dsi = _widget.Widget.DataSpec.DataSourceItem;
                return dsi.Properties.ContainsKey(EngineConstants.LongLoadTimePropertyName) && dsi.Properties.GetBoolValue(EngineConstants.LongLoadTimePropertyName);
            }
            return false;
        }

        private string _cancelLoadingSizingGuide;

        private PathIconView _widgetPlaceholder;

        private bool _templateMode;
        /// <summary>
        /// Template mode shows the placeholder icon for the widget's type, without a spinner and
        /// with the visualizations hidden. Leaving template mode restores the loading state that
        /// ToggleLoadingIndicator recorded meanwhile, or shows the visualizations when nothing is
        /// loading.
        /// </summary>
        public bool IsTemplate
        {
            get
            {
                return _templateMode;
            }
            set
            {
                _templateMode = value;
                if (_templateMode)
                {
                    _loadingIndicatorContainer.IsHidden = false;
                    _widgetPlaceholder.IsHidden = false;
                    _loadingIndicator.IsHidden = true;
                    ToggleVizVisiblity(true);
                    EnsurePlaceholder();
                }
                else
                {
                    if (_loading)
                    {
                        ToggleLoadingIndicator(true, _shouldHideVizWhileLoading);
                    }
                    else
                    {
                        _loadingIndicatorContainer.IsHidden = true;
                        _widgetPlaceholder.IsHidden = true;
                        ToggleVizVisiblity(false);
                    }
                }
            }
        }

        private void ToggleVizVisiblity(bool hide)
        {
            if (_viz != null)
            {
                _viz.IsHidden = hide;
            }
            if (_rawDataViz != null)
            {
                _rawDataViz.IsHidden = hide;
            }
        }
        private bool _shouldHideVizWhileLoading;

        /// <summary>
        /// The flags are stored even in template mode, so the IsTemplate setter can restore them.
        /// The visualizations are hidden only when the indicator is visible and hiding is allowed.
        /// Starting a load also drops the selection border.
        /// </summary>
        private void ToggleLoadingIndicator(bool isIndicatorVisible, bool canHideVisualizaiton)
        {
            _loading = isIndicatorVisible;
            _shouldHideVizWhileLoading = canHideVisualizaiton;

            if (_templateMode)
            {
                return;
            }

            _loadingIndicatorContainer.IsHidden = !isIndicatorVisible;
            _loadingIndicator.IsHidden = !isIndicatorVisible;
            _widgetPlaceholder.IsHidden = true;
            ToggleVizVisiblity(isIndicatorVisible & canHideVisualizaiton);

            if (isIndicatorVisible)
            {
                _loadingIndicator.Start();
                ToggleWidgetSelection(false);
            }
            else
            {
                _loadingIndicator.Stop();
            }
        }

        /// <summary>
        /// Uses the icon for the current WidgetType, in the variant chosen by passing true to the
        /// icon resolver.
        /// </summary>
        private void EnsurePlaceholder()
        {
            if (_widgetPlaceholder != null && _widget != null && _widget._dashboard != null)
            {
                _widgetPlaceholder.SetIcon(VisualizationHelper.ResolveVisualizationIcon(ContextId, _widget.WidgetType, true));
            }
        }

        /// <summary>
        /// Both cross-filter forwards dereference _viz, so they need a non-raw visualization to
        /// exist.
        /// </summary>
        public void CrossFilterDeleted()
        {
            this._viz.CrossFilterDeleted();
        }

        public void UdpdateCrossFiltersSelectedItems(CPList values)
        {
            this._viz.UpdateCrossFiltersSelectedItems(values);
        }

        /// <summary>
        /// Clears any error, re-evaluates flip-grid and change-visualization, and notifies
        /// whichever visualization is active. WidgetDataUpdated then refreshes the header and hides
        /// the spinner, and quick filters reload last.
        /// </summary>
        public void DataReceived(bool refresh)
        {
            HideErrorMessage();
            _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;

            CheckIfFlipGridEnabled();

            if (_viz != null && !_displayingRawData)
            {
                _viz.DataUpdated();
            }
            else if (_rawDataViz != null && _displayingRawData)
            {
                _rawDataViz.DataUpdated();
            }

            WidgetDataUpdated(true);

            if (_quickFiltersGrid != null)
            {
                _quickFiltersGrid.Reload(refresh);
            }
        }

        /// <summary>
        /// Only resets the state. The error view disappears on the next LayoutContent.
        /// </summary>
        public void HideErrorMessage()
        {
            _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;
        }

        public void ShowErrorMessage(string errorMessage)
        {
            _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE;
            _widgetLabelErrorState.SetActionEmptyState(EMIcons.Icons().GetErrorAlertIcon(), EMLocalizationKeys.Error, errorMessage);
        }

        /// <summary>
        /// Shows or hides the empty-state label. For choropleth and scatter maps with a region
        /// configured, the label is made transparent, and SizeChanged keeps the map visible under
        /// it in that same case. The view-data button shows while empty or for resource-based
        /// widgets.
        /// </summary>
        public void ToggleEmptyState(WidgetWrapper widget, bool show)
        {
            if (show)
            {
                _widgetLabelErrorState.SetTheme(widget.Theme);
                _widgetLabelErrorState.SetEmptyState();
                LayoutContent();

                if (_widget != null)
                {
                    if ((_widget.WidgetType == VisualizationType.ChoroplethMap || _widget.WidgetType == VisualizationType.ScatterMap))
                    {
                        if (!CPStringUtility.IsNullOrEmpty(((GeoMapBaseVisualizationSettings)_widget.InitialVisualizationSettings).Region))
                        {
                            _widgetLabelErrorState.MakeTransparent();
                        }
                    }
                }
            }

            _widgetErrorStateType = show ? RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE : RPErrorStateViewUtility.ERROR_STATE_HIDDEN;
            _header.ToggleViewDataButton(show || IsAssetVisualization(widget.Widget));
        }

        private string GetProviderName(string defautValue, DatasourceUIMetadata rpds)
        {
            string name = defautValue;
            if (rpds != null)
            {
                name = DatasourceUIMetadata.GetProviderName(rpds.ProviderKey);
            }
            return name ;
        }

        /// <summary>
        /// Uses the resource item's data source id when there is one, then scans the dashboard's
        /// data sources. If several match, the last one wins. It returns null when the widget has
        /// no data source item or nothing matches.
        /// </summary>
        private DatasourceUIMetadata GetDatasourceMetadata()
        {
            DatasourceUIMetadata rpds = null;
            if (_widget.Widget == null || _widget.Widget.DataSpec == null || _widget.Widget.DataSpec.DataSourceItem == null)
            {
                return null;
            }
            string dsId = _widget.Widget.DataSpec.DataSourceItem.DataSourceId;
            if (_widget.Widget.DataSpec.DataSourceItem.ResourceItem  != null)
            {
                dsId = _widget.Widget.DataSpec.DataSourceItem.ResourceItem.DataSourceId;
            }
            for (int i = 0; i < _widget._dashboard.DataSources.Count; i++)
            {
                var ds = (BaseDataSource)_widget._dashboard.DataSources[i];
                if (dsId.Equals(ds.Id))
                {
                    rpds = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(ds.Provider);
                }
            }
            return rpds;
        }

        /// <summary>
        /// In embedded mode, missing-data-source codes are kept only when the delegate can
        /// configure that provider. Anything else becomes a provider error and falls to the generic
        /// message. For example, in embedded mode a dsmissing error with no FeaturesDelegate gives
        /// canConfigureDataSource false, so ShowErrorMessage shows error.ErrorMessage.
        /// </summary>
        public void ErrorReceived(ReportPlusError error)
        {
            if (_providerNotSupported)
            {
                return;
            }
            ReportPlusErrorCode errorCode = error.ErrorCode;

            if (SdkUtility.IsEmbedded())
            {
                bool isMissingDsOrEmpty = errorCode == ReportPlusErrorCode.dsmissing ||
                                 errorCode == ReportPlusErrorCode.nodatasource;
                DatasourceUIMetadata rpds = GetDatasourceMetadata();
                bool canConfigureDataSource = rpds != null && FeaturesDelegate != null && FeaturesDelegate.CanConfigureDataSource(rpds.ProviderKey);
                if (!isMissingDsOrEmpty || !canConfigureDataSource)
                {
                    errorCode = ReportPlusErrorCode.provider;
                }
            }

            _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;
            if (errorCode == ReportPlusErrorCode.nodatasource || errorCode == ReportPlusErrorCode.dsmissing)
            {
                ShowPlugEmptyState(error);
            } 
            else if (errorCode == ReportPlusErrorCode.credentialsNotFound)
            {
                
                // Names the provider when its metadata is found, and falls back to the localized
                // "Dashboard" label.
                string name = GetProviderName(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Dashboard), GetDatasourceMetadata()); 
                ShowErrorMessage(name + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DatasourceNotInWeb));
            } 
            else if (errorCode == ReportPlusErrorCode.oauthError)
            {
                string message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SharedFileAccessFailed);
                // Fills the %@ placeholder with the cloud file name carried in the error.
                message = NativeStringUtility.Replace(message, "%@", error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_FILE_NAME));
                ShowErrorMessage(message);
            }
            else if (errorCode == ReportPlusErrorCode.fileNotFound)
            {
                ShowFileNotFoundError(error);
            }
            else
            {
                ShowErrorMessage(error.ErrorMessage);
            }

            // A cancelled load already hid the spinner, so it is left alone here.
            if (!_widget.DataLoadCancelled)
            {
                ToggleLoadingIndicator(false, true);
            }

            UpdateHeader(true);
            LayoutContent();
        }

        public void FlushViz()
        {
            if (_viz != null)
            {
                _viz.Flush();
            }
        }

        /// <summary>
        /// showOptionToSelectDifferentUserAction is true when the account-mismatch info is absent
        /// or equals TRUE. hasWrongAccount is true only when that info is present and equals TRUE.
        /// A plain label is shown only when access cannot be requested and that option is off.
        /// Otherwise buttons are shown: "configure" or "provider cannot be detected", with request
        /// access as the secondary button, or request access alone.
        /// </summary>
        private void ShowFileNotFoundError(ReportPlusError error)
        {
            var title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FileNotFoundTitle);
            CPList subtitle = new CPList();
            subtitle.Add(new InteractionTrigger(error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_FOUND), null));
            var hasWrongAccount = error.ContainsAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS) && 
                                    error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS).Equals(EngineConstants.TRUE);
            var showOptionToSelectDifferentUserAction = error.ContainsAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS) 
                                                            ? error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS).Equals(EngineConstants.TRUE)
                                                            : true;
            string dsId = error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID);
            var dataSource = dsId != null ? _widget._dashboard.GetDataSource(dsId) : null;
            _canRequestAccess = RVUtility.Utility(ContextId).CanUserRequestAccessToDashboardAuthor(_widget._dashboard, dataSource, GetRequestAccessDataSourceItem(dataSource));

            if (!_canRequestAccess && !showOptionToSelectDifferentUserAction)
            {
                _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE;
                _widgetLabelErrorState.SetActionEmptyState(EMIcons.Icons().GetErrorAlertIcon(), EMLocalizationKeys.Error, title, null, subtitle);
            }
            else
            {
                bool okText = true;
                _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_BUTTON_TYPE;
                if (showOptionToSelectDifferentUserAction)
                {
                    var another_account = "";
                    ObjectBlock block = null;
                    if (dataSource != null)
                    {
                        another_account = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDs);
                        another_account = NativeStringUtility.Replace(another_account, "%@", NativeEMLocalizeUtil.Localize(dataSource.Provider));
                        block = GetConnectDataSourceExecutionBlock(error, dataSource);
                    }
                    else
                    {
                        another_account = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ProviderCannotBeDetected);
                    }
                    PathIcon providerIcon = dataSource == null ? null : DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(dataSource.Provider).Icon;
                       _widgetButtonErrorState.SetPrimaryAction(providerIcon, another_account, block);
                    if (_canRequestAccess)
                    {
                        // With a secondary request-access button, okText is false and the view
                        // gets no OK text.
                        okText = false;
                        _widgetButtonErrorState.SetSecondaryAction(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CloudFileRequestAccess),
                            new ObjectBlock((o) => {
                               this.DashboardDelegate.SendRequestAccess(this, (RPButtonErrorStateView)o, _widget._dashboard);
                            }));
                    }
                }
                else
                {
                    _widgetButtonErrorState.SetPrimaryAction(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CloudFileRequestAccess),
                        new ObjectBlock((o)=>{
                           this.DashboardDelegate.SendRequestAccess(this, (RPButtonErrorStateView)o, _widget._dashboard);
                        }));
                }
                _widgetButtonErrorState.SetParameters(EMIcons.Icons().GetErrorAlertIcon(), EMLocalizationKeys.Error, title, subtitle,
                   hasWrongAccount ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CheckSelectedAccount) : null, okText);
            }
        }

        /// <summary>
        /// Uses the resource item when the data source item wraps one, and returns it only if it
        /// belongs to the given data source. Otherwise it returns null.
        /// </summary>
        private BaseDataSourceItem GetRequestAccessDataSourceItem(BaseDataSource dataSource)
        {
            DataSpec dataSpec = this._widget.Widget.DataSpec;
            if (dataSpec == null || dataSource == null)
            {
                return null;
            }

            BaseDataSourceItem dataSourceItem = dataSpec.DataSourceItem;

            if (dataSourceItem != null && dataSourceItem.ResourceItem != null)
            {
                dataSourceItem = dataSourceItem.ResourceItem;
            }

            if (dataSourceItem != null && dataSourceItem.DataSourceId == dataSource.Id)
            {
                return dataSourceItem;
            }

            return null;
        }

        /// <summary>
        /// Shows the connect-style empty state for a missing data source. The primary button
        /// configures the provider when the data source is known. Request access becomes the
        /// secondary button when allowed, and the final argument then drops the OK text.
        /// </summary>
        private void ShowPlugEmptyState(ReportPlusError error)
        {
            _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_BUTTON_TYPE;
            var dashboardDataSource = _widget._dashboard.GetDataSource(error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID));
            _canRequestAccess = RVUtility.Utility(ContextId).CanUserRequestAccessToDashboardAuthor(_widget._dashboard, dashboardDataSource, GetRequestAccessDataSourceItem(dashboardDataSource));

            string title; 
            title = title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoAccessDataTitle);

            string actionText = "";
            CPList subtitle = new CPList();
            InteractionTrigger trigger = new InteractionTrigger(GetDsItemNameFromWidget(), null);
            subtitle.Add(trigger);

            ObjectBlock connectDsBlock = null;
            if (dashboardDataSource != null)
            {
                actionText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDs);
                actionText = NativeStringUtility.Replace(actionText, "%@", NativeEMLocalizeUtil.Localize(dashboardDataSource.Provider));
                connectDsBlock = GetConnectDataSourceExecutionBlock(error, dashboardDataSource);
            }
            else
            {
                actionText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ProviderCannotBeDetected);
            }
            PathIcon providerIcon = dashboardDataSource == null ? null : DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(dashboardDataSource.Provider).Icon;
            _widgetButtonErrorState.SetPrimaryAction(providerIcon, actionText, connectDsBlock);
            if (_canRequestAccess)
            {
                _widgetButtonErrorState.SetSecondaryAction(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CloudFileRequestAccess),
                 new ObjectBlock((o)=>{
                    DashboardDelegate.SendRequestAccess(this, (RPButtonErrorStateView)o, _widget._dashboard);
                 })); 
            }

            string description = null;
            if (!CPStringUtility.IsBlank(error.ErrorMessage) && error.ErrorCode != ReportPlusErrorCode.nodatasource)
            {
                // there was an error trying to create the credentials, we need to show this info
                description = GetTextWithMaxLength(error.ErrorMessage, 100);
            }
            _widgetButtonErrorState.SetParameters(EMIcons.Icons().GetPlugIcon(), EMLocalizationKeys.Connect, title, subtitle, description, !_canRequestAccess);
        }

        /// <summary>
        /// Truncates to maxLen characters, using three of them for an ellipsis when maxLen exceeds
        /// 3. For example, a 120-character message with maxLen 100 keeps 97 characters plus "...",
        /// exactly 100. With maxLen 3 or less it cuts without an ellipsis.
        /// </summary>
        private static string GetTextWithMaxLength(string s, int maxLen)
        {
            if (s.Length > maxLen)
            {
                if (maxLen > 3)
                {
                    return CPStringUtility.Substring(s, 0, maxLen - 3) + "...";
                }
                else
                {
                    return CPStringUtility.Substring(s, 0, maxLen);
                }
            }
            else
            {
                return s;
            }
        }

        /// <summary>
        /// When the error calls for more OAuth scopes, an authorization helper is started with the
        /// missing scopes split on spaces, and success refreshes all dashboard widgets. Otherwise a
        /// credential picker opens for the data source. On completion it refreshes unless the model
        /// is an OAuth one, except for the two listed providers, which always refresh. The picker
        /// is closed through _popupId.
        /// </summary>
        private ObjectBlock GetConnectDataSourceExecutionBlock(ReportPlusError error, BaseDataSource dataSource)
        {
            return new ObjectBlock(delegate(object o) {
                if (RPUIUtility.ShouldShowIncrementScopes(error, ContextId))
                {
                    string providerId = error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_ID);
                    string missingScopes = error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_PROVIDER_MISSING_SCOPES);
                    CPReadOnlyList missingScopesList = missingScopes != null ? ArrayUtility.ToList(NativeStringUtility.Split(missingScopes, " ")) : null;
                    _oauthorizeHelper = RVUtility.Utility(ContextId).CreateOAuthorizeHelper(this, providerId, missingScopesList, null,
                        new ExecutionBlock(delegate()
                        {
                            this.RefreshDashboardWidgets();
                            _oauthorizeHelper = null;
                        }), new ExecutionBlock(delegate()
                        {
                            _oauthorizeHelper = null;
                        }), false);
                }
                else
                {
                    IAccountManager accountManager = ServiceProvider.AccountManager(ContextId, dataSource);
                    SelectCredentialsFactory factory = new SelectCredentialsFactory(ContextId, accountManager);
                    SelectCredentialsForDatasource model = factory.CreateModel(dataSource);
                    model.DashboardId = _widget._dashboard.Identifier;
                    ViewControllerBase vc = RPDatasourceHelper.CreateSelectCredentialsViewController(ContextId, _widget._dashboard, model, true,
                        new ExecutionBlock(delegate()
                        {
                            if (!(model is SelectOAuthCredentials) || dataSource.Provider == ProviderKeys.MarketoProviderKey || dataSource.Provider == ProviderKeys.SalesForceMarketingCloudProviderKey)
                            {
                                this.RefreshDashboardWidgets();
                            }
                            CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
                        }));

                    if (vc != null)
                    {
                        _popupId = RVUtility.Utility(ContextId).ShowCredentialsViewController (this, vc);
                    }
                }
            });
        }

        /// <summary>
        /// Like DataReceived for image or resource widgets: it clears the error, hides the spinner
        /// unless cancelled, lays out, and then tells the visualization to load its asset.
        /// </summary>
        public void ResourceReceived()
        {
            HideErrorMessage();
            _widgetErrorStateType = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;

            if (!_widget.DataLoadCancelled)
            {
                ToggleLoadingIndicator(false, true);
            }
            LayoutContent();

            if (_viz != null)
            {
                _viz.LoadAsset();
            }
        }

        /// <summary>
        /// Only the visible visualization is re-themed, then the tile's own chrome.
        /// </summary>
        public void ThemeUpdated()
        {
            if (_viz != null && !_rawDataIsVisible)
            {
                _viz.ThemeUpdated();
            }
            else if (_rawDataViz != null && _rawDataIsVisible)
            {
                _rawDataViz.ThemeUpdated();
            }
            this.ApplyTheme();
        }

        public string CategoryGroupingSeparator
        {
            get
            {
                if (FeaturesDelegate != null)
                {
                    return FeaturesDelegate.CategoryGroupingSeparator;
                }

                // Default category separator when no features delegate provides one.
                return "/";
            }
        }

        /// <summary>
        /// Falls back to the default theme when no widget is bound.
        /// </summary>
        public DashboardTheme Theme
        {
            get
            {
                if (_widget != null)
                {
                    return _widget.Theme;
                }
                return DashboardThemeManager.Manager(ContextId).GetTheme(DashboardThemeManager.DefaultThemeId);
            }
        }

        public bool DisableVizAnimations { get; set; }

        public bool HideHeaderTools { get; set; }

        /// <summary>
        /// Colours the background and names it for accessibility from the widget title plus the
        /// lowercase hex colour, which needs a bound widget. The loading overlay takes the widget
        /// colour, or becomes fully transparent when the visualization asks for a see-through
        /// loading state.
        /// </summary>
        private void ApplyTheme()
        {
            _background.SetBackgroundColor(Theme.ResolveNativeColor(Theme.WidgetBackgroundColor));
            int color = Theme.WidgetBackgroundColor;
            UIUtility.SetAccessibilityName(_background, "VisualizationBgColor_" + this._widget.Widget.Title + NativeColorUtility.ConvertColorIntToRGBHexString(color).ToLower());

            Color loadingColor = Theme.ResolveNativeColor(Theme.WidgetBackgroundColor);
            if(_viz != null && _viz.NeedsTransparentBackgroundWhenLoading())
            {
                loadingColor = ColorUtility.ApplyAlphaToNativeColor(0, loadingColor);
            }
            _loadingIndicatorContainer.SetBackgroundColor(loadingColor);

            _header.ApplyTheme(Theme);
            
            if (_widgetLabelErrorState != null)
            {
                _widgetLabelErrorState.ApplyTheme(Theme);
            }
            if (_widgetButtonErrorState != null)
            {
                _widgetButtonErrorState.ApplyTheme(Theme);
            }
            if (_quickFiltersGrid != null)
            {
                _quickFiltersGrid.ApplyTheme(Theme);
            }

            LayoutContent();
        }
        
        public void UpdateView()
        {
            LayoutContent();
            _header.UpdateIcons();
        }

        /// <summary>
        /// Skipped while the view has no size. Every state change that calls this is therefore
        /// applied on the first real SizeChanged.
        /// </summary>
        private void LayoutContent()
        {
            if (CurrentWidth > 0 && CurrentHeight > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// Propagates edit mode to the header, the visualization and the blocking layer. Entering
        /// edit mode syncs the settings type with WidgetType, and leaving it hides the Edit button.
        /// </summary>
        protected override void EditModeChanged()
        {
            base.EditModeChanged();
            _header.IsEditMode = IsEditMode;
            if (_viz != null)
            {
                _viz.IsInEditMode = IsEditMode;
            }
            _interactionBlockingView.IsEditMode = IsEditMode;
            _interactionBlockingView.CanHideOnMouseEnter = !IsEditMode && !_hasMaximizeLink;
            LayoutContent();

            if (IsEditMode)
            {
                VisualizationHelper.UpdateSettingsType(_widget.Widget.VisualizationSettings, _widget.WidgetType);
            }
            else
            {
                _header.SetEditButtonVisibility(false);
            }
        }

        /// <summary>
        /// While maximized, the blocking layer is hidden so the visualization is interactive, and
        /// the quick filters are shown. Restoring the tile hides the filters and tells both
        /// visualizations they lost focus.
        /// </summary>
        protected override void MaximizedChanged()
        {
            base.MaximizedChanged();
            _interactionBlockingView.IsHidden = IsMaximized;
            _preventRawDataAnimation = IsMaximized;
            if (!IsMaximized)
            {
                _header.IsMaximized = false;
                _interactionBlockingView.IsMaximized = false;
                if (_viz != null)
                {
                    _viz.VisualizationLostFocus();
                }

                if (_rawDataViz != null)
                {
                    _rawDataViz.VisualizationLostFocus();
                }
                HideQuickFilters();
            }
            else
            {
                _header.IsMaximized = true;
                _interactionBlockingView.IsMaximized = true;
                ShowQuickFilters();
            }
        }

        public void WidgetStateChanged(bool isDashboardMaximized)
        {
            if (_viz != null)
            {
                _viz.IsMaximized = isDashboardMaximized;
                _viz.StateChanged();
            }

            if (_rawDataViz != null)
            {
                _rawDataViz.IsMaximized = isDashboardMaximized;
                _rawDataViz.StateChanged();
            }
        }

        /// <summary>
        /// Removes and forgets both filter bars, so ShowQuickFilters recreates them from the
        /// current widget later.
        /// </summary>
        private void HideQuickFilters()
        {
            if (_quickFiltersGrid != null)
            {
                this.RemoveSubview(_quickFiltersGrid);
                _quickFiltersGrid = null;
            }
            if (_globalFiltersGrid != null)
            {
                this.RemoveSubview(_globalFiltersGrid);
                _globalFiltersGrid = null;
            }

            TriggerSizeChanged();
        }

        /// <summary>
        /// Filter bars exist only while maximized, for widgets other than text boxes, and when
        /// filters are visible. Global filters are added only when the constructor enabled them.
        /// </summary>
        private void ShowQuickFilters()
        {
            if (_widget != null && IsMaximized && _widget.WidgetType != VisualizationType.TextBox && IsFilterVisible())
            {
                if (_quickFiltersGrid == null)
                {
                    var editorDelegate = EditorDelegate != null ? (WidgetEditorDelegate)EditorDelegate.Value : null;
                    _quickFiltersGrid = new QuickFiltersView(dataClientFactory, ContextId, _widget._dashboard, 
                        _widget.Widget, _widget.WidgetDatasourceUIMetadata, DashboardDelegate, editorDelegate, FeaturesDelegate, 
                        new ApplyFiltersBlock(delegate(CPList result, FilterInfoSnapshot oldSnapshots, CPList newSnapshots)
                        {
                            QuickFilterApplied(result, oldSnapshots, newSnapshots);
                        }), _isInEditorView);
                    UIUtility.SetAccessibilityName(_quickFiltersGrid, "quickFiltersGrid");
                    AddSubview(_quickFiltersGrid);
                }

                _quickFiltersGrid.ApplyTheme(Theme);
                _quickFiltersGrid.IsInsideEditor = _isInEditorView;

                if (_showGlobalFilters)
                {
                    EnsureGlobalFiltersView();
                }

                _quickFiltersGrid.BringToFront();
            }
        }

        /// <summary>
        /// A null IsFilterVisible counts as visible.
        /// </summary>
        private bool IsFilterVisible()
        {
            return NativeNullableUtility.IsNullBool(this._widget.Widget.IsFilterVisible)
                    || NativeNullableUtility.UnwrapBool(this._widget.Widget.IsFilterVisible);
        }

        public void UpdateQuickFilters()
        {
            if (_quickFiltersGrid != null)
            {
                _quickFiltersGrid.Refresh();
            }
        }

        /// <summary>
        /// Created once. It shows only dashboard filters bound to this widget, and its changes go
        /// through DashboardFilterApplied.
        /// </summary>
        private void EnsureGlobalFiltersView()
        {
            if (_globalFiltersGrid == null)
            {
                var editorDelegate = EditorDelegate != null ? (WidgetEditorDelegate)EditorDelegate.Value : null;
                _globalFiltersGrid = new GlobalFiltersView(dataClientFactory, ContextId, _widget._dashboard, new ApplyFiltersBlock(delegate(CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots)
                {
                    DashboardFilterApplied(result, oldSnapshot, newSnapshots);
                }), editorDelegate, DashboardDelegate, FeaturesDelegate, IsEditMode, false, false, false, this, this.IsMaximized);
                _globalFiltersGrid.DisplayWidgetBoundFiltersOnly = true;
                _globalFiltersGrid.IsInsideEditor = _isInEditorView;
                UIUtility.SetAccessibilityName(_globalFiltersGrid, "globalFiltersGrid");
                AddSubview(_globalFiltersGrid);
            }
        }
        private void DashboardFilterApplied(CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots)
        {
            if (_dashboardFiltersApplyBlock != null)
            {
                _dashboardFiltersApplyBlock(result, oldSnapshot, newSnapshots);
            }
            else if (DashboardDelegate != null)
            {
                DashboardDelegate.ApplyGlobalFilterChange(result, oldSnapshot, newSnapshots);
            }
                       
            TriggerSizeChanged();
        }

        /// <summary>
        /// A grid paged beyond page 1 returns to page 1 before new filter results load. The
        /// dashboard reloads the affected widgets. Inside the editor, undo re-applies the old
        /// snapshot and redo the first new one, and that first new snapshot is applied immediately.
        /// </summary>
        private void QuickFilterApplied(CPList result, FilterInfoSnapshot oldSnapshots, CPList newSnapshots)
        {
            WidgetEditorDelegate editorDelegate = EditorDelegate != null ? (WidgetEditorDelegate)EditorDelegate.Value : null;

            if (_widget.WidgetType == VisualizationType.Grid && _widget.PagingEnabled && _widget.PagingCurrentPage > 1)
            {
                _widget.ResetPagingPosition();
            }

            if (DashboardDelegate != null)
            {
                DashboardDelegate.UpdateWidgetsData(result);
            }
            else if (editorDelegate != null && _isInEditorView)
            {
                editorDelegate.AddUndoRedoChange(new ExecutionBlock(() =>
                {
                    ApplyUndoRedoToWidgetFilter(oldSnapshots);
                }), new ExecutionBlock(() =>
                {
                    ApplyUndoRedoToWidgetFilter((FilterInfoSnapshot)newSnapshots[0]);
                }));
                ApplyUndoRedoToWidgetFilter((FilterInfoSnapshot)newSnapshots[0]);
            }
        }

        /// <summary>
        /// Writes the snapshot's filter back into the model: onto the XMLA element's filter, or
        /// onto the DataSpec field with the quick filter's name. It then updates the filter bar and
        /// asks the editor to reload. It relies on an editor delegate and a quick filter bar being
        /// present.
        /// </summary>
        private void ApplyUndoRedoToWidgetFilter(FilterInfoSnapshot snapshot)
        {
            WidgetEditorDelegate editorDelegate = EditorDelegate != null ? (WidgetEditorDelegate)EditorDelegate.Value : null;

            object filter;
            if (snapshot is QuickHierarchicalFilterSnapshot)
            {
                filter = ((QuickHierarchicalFilterSnapshot)snapshot).filterRef;
            }
            else
            {
                filter = ((QuickFilterSnapshot)snapshot).filterRef;
            }

            if (filter is XmlaDimensionElement)
            {
                XmlaDimensionElement element = (XmlaDimensionElement)filter;
                if (element != null && element.XmlaFilter != null)
                {
                    element.XmlaFilter.Filter = (Filter)snapshot.GetFilter();
                }
            }
            else 
            {
                QuickFilter quickFilter = ((QuickFilter)filter);
                Field correspondingField = FiltersUtility.GetFieldForNameFromSpec(_widget.Widget.DataSpec, quickFilter.FieldName);
                if (correspondingField != null)
                {
                    correspondingField.Filter = (Filter)snapshot.GetFilter();
                }
            }

            _quickFiltersGrid.OnApplyFilter(snapshot);

            editorDelegate.ReloadWidgetData();
        }

        /// <summary>
        /// The single writer of _rawDataIsVisible. It also hides or shows the raw grid immediately
        /// when one exists.
        /// </summary>
        private void ChangeRawDataVisibility(bool isHidden)
        {
            _rawDataIsVisible = !isHidden;

            if (_rawDataViz != null)
            {
                _rawDataViz.IsHidden = isHidden;
            }
        }

        /// <summary>
        /// Recomputes the visualization's top using the same header, description and filter-bar
        /// rules as SizeChanged, with the large header height. For example, with a margin of 4 and
        /// LargeHitSize 40 and no description or filters, vizTop is 44. Showing raw data slides
        /// _viz down to the bottom and then hides it. Hiding raw data slides it up from the bottom
        /// and then hides the grid. The animation runs only when requested, not suppressed, and
        /// maximized.
        /// </summary>
        private void AnimateFlipGridChange(bool animate)
        {
            if (_viz != null)
            {
                int padding = Theme.WidgetPadding;
                int margin = IgnoreMargin ? 0 : Theme.ResolveNativeSize(Theme.WidgetShadowSize);
                double headerHeight = CurrentTheme.LargeHitSize;
                double vizTop = margin + headerHeight;

                if (!_descriptionView.IsHidden)
                {
                    double currentSize = margin;
                    if (!_header.IsHidden)
                    {
                        currentSize += IsMaximized ? CurrentTheme.SmallHitSize : CurrentTheme.VerySmallHitSize;
                    }
                    // The description height is capped at Densify(15) plus Padding3, as in
                    // SizeChanged.
                    double calculatedDescriptionHeight = System.Math.Min(_descriptionView.GetCalculatedHeight(), NativeUIUtility.Utility().Densify(15)) + CurrentTheme.Padding3;

                    vizTop = currentSize + calculatedDescriptionHeight + CurrentTheme.Padding15;
                }

                if (_quickFiltersGrid != null && !_isInEditorView)
                {
                    bool globalFiltersHaveItems = _globalFiltersGrid != null && _globalFiltersGrid.NumberOfItemsInGrid > 0;
                    if (_quickFiltersGrid.NumberOfItemsInGrid > 0 || globalFiltersHaveItems || _isInEditorView)
                    {
                        double quickFiltersHeight = CurrentTheme.VerySmallHitSize;
                        vizTop += quickFiltersHeight + padding;
                    }
                }

                double vizLeft = margin + padding;
                double vW = CurrentWidth - (margin * 2) - (padding * 2);
                double vH = CurrentHeight - margin - padding;

                if (_displayingRawData)
                {
                    ChangeRawDataVisibility(false);
                    if (animate && !_preventRawDataAnimation && IsMaximized)
                    {
                        _viz.IsHidden = false;
                        MeasureView(_viz, vizLeft, vizTop, vW, vH - vizTop, 1f);
                        base.Animate(CurrentTheme.AnimationDuration, delegate {
                            MeasureView(_viz, vizLeft, vH, vW, vH - vizTop, 1f);
                        }, delegate(bool value) {
                            _viz.IsHidden = true;
                        });
                    }
                    else
                    {
                        _viz.IsHidden = true;
                    }
                }
                else if (_hidingRawData)
                {
                    _viz.IsHidden = false;
                    if (animate && !_preventRawDataAnimation && IsMaximized)
                    {
                        MeasureView(_viz, vizLeft, vH, vW, vH - vizTop, 1f);
                        base.Animate(CurrentTheme.AnimationDuration, delegate {
                            MeasureView(_viz, vizLeft, vizTop, vW, vH - vizTop, 1f);
                        }, delegate(bool value) {
                            ChangeRawDataVisibility(true);
                        });
                    }
                    else
                    {
                        MeasureView(_viz, vizLeft, vizTop, vW, vH - vizTop, 1f);
                        ChangeRawDataVisibility(true);
                    }
                }
            }
            
            WidgetStateChanged(IsMaximized);
        }

        private bool IsAssetVisualization(Widget widget)
        {
            return widget.DataSpec != null && (widget.DataSpec is ResourceDataSpec);
        }

        /// <summary>
        /// Lays out every subview from scratch. Surfaces shorter than Densify(100) use a tenth of
        /// the padding and a one-pixel margin. For example, with h=300, margin 8, border 1, padding
        /// 10 and header 40: backgroundHeight is 300−16−2−10=272, the top is 8+1+40=49, and the
        /// visualization gets 272−49=223. Loading or template wins over a label error, which wins
        /// over a button error, which wins over the normal visualization.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            bool isSmallSurface = h < NativeUIUtility.Utility().Densify(100);
            int padding = isSmallSurface ? Theme.WidgetPadding / 10 : Theme.WidgetPadding;

            double shadowPadding = IgnoreMargin ? 0 : isSmallSurface ? NativeUIUtility.Utility().Densify(1) : Theme.WidgetMargin;
            double innerShadowPadding = CurrentTheme.Padding5;

            double backgroundLeft = shadowPadding;
            double backgroundTop = shadowPadding;
            double left = backgroundLeft;
            double backgroundWidth = w - shadowPadding * 2;
            double backgroundHeight = h - shadowPadding * 2;

            if (CurrentTheme.SupportsCornerRadius)
            {
                _background.SetCornerRadius(Theme.WidgetCornerRadius);
            }

            // The selection border is dropped while an error view is shown.
            if (_widgetErrorStateType != RPErrorStateViewUtility.ERROR_STATE_HIDDEN)
            {
                _background.SetBorderWidth(0);
            }
            MeasureView(_background, left, backgroundTop, backgroundWidth, backgroundHeight);

            // The content box is inset by the border on all sides and by padding on the left,
            // right and bottom. backgroundHeight keeps counting from the view's top, so later
            // heights are computed as backgroundHeight − backgroundTop.
            backgroundWidth -= _selectionBorderWidth * 2;
            backgroundHeight -= _selectionBorderWidth * 2;

            backgroundTop += _selectionBorderWidth;
            left += padding + _selectionBorderWidth;
            backgroundWidth -= padding * 2;
            backgroundHeight -= padding;
            
            if (_widget != null)
            {
                double headerHeight = IsMaximized ? CurrentTheme.LargeHitSize : isSmallSurface ? CurrentTheme.SmallHitSize : CurrentTheme.MediumHitSize;

                _header.SetFlipGridIcon(_displayingRawData ? EMIcons.Icons().GetChangeVisualizationIcon() : VizIcons.Icons().GetGridVisualizationIcon(ContextId, false));
                _header.FlipGridEnabled = _flipGridEnabled && FeaturesDelegate != null ? FeaturesDelegate.ShowChangeVisualization() : _flipGridEnabled;
                // When the description is wanted but the area is too short for it, the description
                // text goes into the header's info icon instead.
                _header.SetInfoIconData(ShouldDescriptionBeVisible()&& IsSmallAreaForDescription(h), _descriptionText);
                bool enableChangeVizFromDelegate = FeaturesDelegate != null ? FeaturesDelegate.ShowChangeVisualization() : true;

                _header.ChangeVisualizationEnabled = _changeVizEnabled && enableChangeVizFromDelegate;
                _header.MinimizeEnabled = (FeaturesDelegate == null) || FeaturesDelegate.IsMinimizeEnabled();

                if (FeaturesDelegate != null)
                {
                    _header.ShowMenu = FeaturesDelegate.ShowMenu();
                }
                _header.StatisticalFunctionsEnabled = IsStatisticalButtonEnabled;
                
                // The statistical-function button is disabled for unsupported types. A "_disabled"
                // suffix on its accessibility name mirrors that state and is removed only if
                // present.
                if (!VisualizationHelper.IsStatisticalFunctionsAvailableForVisualization(_widget.WidgetType))
                {
                    UIUtility.SetAccessibilityName(_header.StatisticalFunctionsButton, _header.StatisticalFunctionsButton.AccessibilityName, "_disabled");
                    _header.StatisticalFunctionsButton.Disable();
                }
                else
                {
                    if (_header.StatisticalFunctionsButton.AccessibilityName.Contains("_disabled"))
                    {
                        UIUtility.SetAccessibilityName(_header.StatisticalFunctionsButton, _header.StatisticalFunctionsButton.AccessibilityName.Replace("_disabled", ""));
                    }
                    _header.StatisticalFunctionsButton.Enable();
                }

                double currentHeight = backgroundTop;
                
                // The header spans the full width. currentHeight, used to place the description,
                // advances by a smaller hit size than the header height, so the description starts
                // inside the header's lower band.
                if (!_header.IsHidden)
                {
                    _header.TriggerSizeChanged();
                    MeasureView(_header, 0, backgroundTop, w - _selectionBorderWidth, headerHeight);
                    backgroundTop += headerHeight;
                    currentHeight += IsMaximized ? CurrentTheme.SmallHitSize : CurrentTheme.VerySmallHitSize;
                }
                
                UpdateDescriptionViewVisibility(h);

                if (!_descriptionView.IsHidden)
                {
                    double descriptionWidth = w - _selectionBorderWidth;
                    _descriptionView.CalculateSizeToFit(descriptionWidth);
                    double calculatedDescriptionHeight = System.Math.Min(_descriptionView.GetCalculatedHeight(), NativeUIUtility.Utility().Densify(15)) + CurrentTheme.Padding3;
                    MeasureView(_descriptionView, CurrentTheme.Padding10 - NativeUIUtility.Utility().Densify(1), currentHeight, descriptionWidth, calculatedDescriptionHeight);
                    backgroundTop = currentHeight + calculatedDescriptionHeight + CurrentTheme.Padding15;
                }
            } else
            {
                backgroundTop += padding;
            }
            
            _widgetLabelErrorState.IsHidden = !(_widgetErrorStateType == RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE);
            _widgetButtonErrorState.IsHidden = !(_widgetErrorStateType == RPErrorStateViewUtility.ERROR_STATE_BUTTON_TYPE);

            // In the editor, the view-data button follows the error state and resource-based
            // widgets.
            if (_isInEditorView)
            {
                _header.ToggleViewDataButton(_widgetErrorStateType != RPErrorStateViewUtility.ERROR_STATE_HIDDEN || IsAssetVisualization(_widget.Widget));
            }

            if (_quickFiltersGrid != null)
            {
                _quickFiltersGrid.IsHidden = (_widgetErrorStateType != RPErrorStateViewUtility.ERROR_STATE_HIDDEN);
                if (_isInEditorView)
                {
                    _quickFiltersGrid.EnterEditMode();
                    if (_globalFiltersGrid != null)
                    {
                        _globalFiltersGrid.EnterEditMode();
                    }
                }
                else
                {
                    _quickFiltersGrid.EndEditMode();
                    if (_globalFiltersGrid != null)
                    {
                        _globalFiltersGrid.EndEditMode();
                    }
                }

                // Global filters take their natural width, capped to leave Densify(150) for the
                // quick filters when those have items or the view is in the editor. Quick filters
                // take the rest and start Densify(8) to the left when both are shown. A laid-out
                // bar adds its height plus padding to the top.
                double quickFiltersHeight = CurrentTheme.VerySmallHitSize;
                double currentLeft = innerShadowPadding;
                bool didAnyLayout = false;
                if (_globalFiltersGrid != null)
                {
                    if (_globalFiltersGrid.NumberOfItemsInGrid > 0 || _isInEditorView)
                    {
                        double restOfSpace = (_quickFiltersGrid.NumberOfItemsInGrid > 0) || _isInEditorView ? NativeUIUtility.Utility().Densify(150) : 0;
                        double globalWidth = System.Math.Min(_globalFiltersGrid.GetCalculatedWidth(), w - innerShadowPadding - restOfSpace);
                        MeasureView(_globalFiltersGrid, currentLeft, backgroundTop, globalWidth, quickFiltersHeight);
                        currentLeft += globalWidth;
                        didAnyLayout = true;
                    }
                }

                if (_quickFiltersGrid.NumberOfItemsInGrid > 0 || _isInEditorView)
                {
                    if (didAnyLayout)
                    {
                        currentLeft -= NativeUIUtility.Utility().Densify(8);
                    }
                    MeasureView(_quickFiltersGrid, currentLeft, backgroundTop, w - currentLeft - innerShadowPadding, quickFiltersHeight);
                    didAnyLayout = true;
                }

                if (didAnyLayout)
                {
                    backgroundTop += quickFiltersHeight + padding;
                }
            }

            // The raw grid is un-hidden for the measure and then set back from _rawDataIsVisible.
            if (_rawDataViz != null)
            {
                _rawDataViz.IsHidden = false;
                MeasureView(_rawDataViz, left, backgroundTop, backgroundWidth, backgroundHeight - backgroundTop);
                _rawDataViz.IsHidden = !_rawDataIsVisible;
            }

            // The loading container fills the content area. The placeholder (Densify(85) square)
            // and the spinner (Densify(40) tall, with a computed width) are centred inside it.
            if (_loading || _templateMode)
            {
                double loadingIndicatorContainerWidth = backgroundWidth;
                double loadingIndicatorContainerHeight = backgroundHeight - backgroundTop;
            
                MeasureView(_loadingIndicatorContainer, left, backgroundTop, loadingIndicatorContainerWidth, loadingIndicatorContainerHeight);
            
                double widgetPlaceholderSize = NativeUIUtility.Utility().Densify(85);
                _loadingIndicatorContainer.MeasureView(_widgetPlaceholder, 
                                                       loadingIndicatorContainerWidth / 2 - widgetPlaceholderSize / 2, 
                                                       loadingIndicatorContainerHeight / 2 - widgetPlaceholderSize / 2,
                                                       widgetPlaceholderSize, 
                                                       widgetPlaceholderSize,
                                                       0.4);
                double loadingIndicatorSize = NativeUIUtility.Utility().Densify(40);
                double loadingIndicatorWidth = _loadingIndicator.CalculateWidth(loadingIndicatorSize);

                _loadingIndicatorContainer.MeasureView(_loadingIndicator, 
                                                       (loadingIndicatorContainerWidth - loadingIndicatorWidth) / 2,
                                                       (loadingIndicatorContainerHeight - loadingIndicatorSize) / 2,
                                                       loadingIndicatorWidth,
                                                       loadingIndicatorSize);

                _loadingIndicatorContainer.BringToFront();
            } else if (!_widgetLabelErrorState.IsHidden)
            {
                // A map with a region keeps drawing under a transparent empty-state label. Any
                // other visualization is hidden behind the label.
                if (_viz != null)
                {
                    if (_widget != null)
                    {
                        if ((_widget.WidgetType == VisualizationType.ChoroplethMap || _widget.WidgetType == VisualizationType.ScatterMap) 
                              && !CPStringUtility.IsNullOrEmpty(((GeoMapBaseVisualizationSettings)_widget.InitialVisualizationSettings).Region))
                        {
                            _viz.IsHidden = false;
                            MeasureView(_viz, left, backgroundTop, backgroundWidth, backgroundHeight - backgroundTop);                            
                        }
                        else
                        {
                            _viz.IsHidden = true;
                        }
                    }
                    else
                    {
                        _viz.IsHidden = true;
                    }
                }
                MeasureView(_widgetLabelErrorState, left, backgroundTop, backgroundWidth, backgroundHeight - backgroundTop);
                _widgetLabelErrorState.BringToFront();
            } 
            else if (!_widgetButtonErrorState.IsHidden)
            {
                if (_viz != null)
                {
                    _viz.IsHidden = true;
                }
                MeasureView(_widgetButtonErrorState, left, backgroundTop, backgroundWidth, backgroundHeight - backgroundTop);
                _widgetButtonErrorState.BringToFront();
            } 
            else if (_viz != null)
            {
                // The banner never shows over raw data and takes at most a quarter of the
                // remaining height. The visualization starts below it.
                if (!_displayingRawData && _showBanner) {
                    double bannerHeight = System.Math.Min(_bannerView.GetPreferredHeight(backgroundWidth), (backgroundHeight-backgroundTop)/4);
                    _bannerView.DirtySize();
                    MeasureView(_bannerView, left, backgroundTop, backgroundWidth, bannerHeight);
                    backgroundTop += bannerHeight + padding;
                }
                _bannerView.IsHidden = !_showBanner;
                _viz.IsHidden = false;
                double vizWidth = backgroundWidth;
                // Visualizations that support scrollbar padding are widened by it, so their
                // scrollbar sits in the padding instead of over content.
                if (_viz.SupportsScrollbarPadding)
                {
                    vizWidth += CurrentTheme.ScrollbarPadding;
                }
                MeasureView(_viz, left, backgroundTop, vizWidth, backgroundHeight - backgroundTop);
                _viz.IsHidden = _displayingRawData;
            }

            // Measured last, over the final content box, so the blocking layer covers exactly
            // where the visualization ended up.
            MeasureView(_interactionBlockingView, left, backgroundTop, backgroundWidth, backgroundHeight - backgroundTop);

            _preventRawDataAnimation = false;
        }

        public void RetrievingWidgetData()
        {
            RetrievingData(false);
        }

        /// <summary>
        /// Skipped for a cancelled load, so the cancelled state on screen is not overwritten by a
        /// late result.
        /// </summary>
        public void WidgetDataUpdated(bool reset)
        {
            if (_widget != null && !_widget.DataLoadCancelled)
            {
                UpdateHeader(reset);
                ToggleLoadingIndicator(false, true);
                LayoutContent();
            }
        }

        public void WidgetDrilledUp()
        {
            if (EditorDelegate != null) {
                ((WidgetEditorDelegate)EditorDelegate.Value).WidgetDrilledUp();
            }
        }

        public void WidgetDrilledDown()
        {
            if (EditorDelegate != null)
            {
                ((WidgetEditorDelegate)EditorDelegate.Value).WidgetDrilledDown();
            }
        }

        /// <summary>
        /// Stores the result of settings.Clone() on the widget and passes the received instance on
        /// to the editor.
        /// </summary>
        public void SettingsUpdatedByVisualization(VisualizationSettings settings)
        {
            this.WidgetWrapper.Widget.VisualizationSettings = (VisualizationSettings)settings.Clone();

            if (EditorDelegate != null)
            {
                ((WidgetEditorDelegate)EditorDelegate.Value).SettingsUpdatedByVisualization(settings);
            }
        }

        /// <summary>
        /// The dashboard takes precedence over the editor for saving the backup.
        /// </summary>
        public void SaveVisualizationBackup(Widget widget)
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.SaveVisualizationBackup(widget);
            }
            else if (EditorDelegate != null)
            {
                ((WidgetEditorDelegate)EditorDelegate.Value).SaveVisualizationBackup(widget);
            }
        }
        
        public void UpdateAllScriptingWidgets()
        {
            if (DashboardDelegate != null)
            {
                DashboardDelegate.UpdateScriptingWidgets();
            }
        }

        /// <summary>
        /// The feature queries below return "off", Unset, null or the given default when there is
        /// no features delegate, so visualizations work without one.
        /// </summary>
        public bool CrosshairsEnabled()
        {
            return FeaturesDelegate != null && FeaturesDelegate.CrosshairsEnabled();
        }

        public bool CrossFilteringEnabled()
        {
            return FeaturesDelegate != null && FeaturesDelegate.CrossFilteringEnabled();
        }

        public bool HoverTooltipsEnabled()
        {
            return FeaturesDelegate != null && FeaturesDelegate.HoverTooltipsEnabled();
        }

        public MapImageryType GetMapImageryType()
        {
            if (FeaturesDelegate != null)
            {
                return FeaturesDelegate.GetMapImageryType();
            }

            return MapImageryType.Unset;
        }

        public string GetMapImageryProviderToken()
        {
            if (FeaturesDelegate != null)
            {
                return FeaturesDelegate.GetMapImageryProviderToken();
            }

            return "";
        }

        public string GetMapImageryUrl()
        {
            if (FeaturesDelegate != null)
            {
                return FeaturesDelegate.GetMapImageryUrl();
            }
            return null;
        }

        public bool CanConfigureTileProvider()
        {
            return FeaturesDelegate != null && FeaturesDelegate.CanConfigureTileProvider();
        }

        public bool IsTileProviderConfigured()
        {
            return FeaturesDelegate != null && FeaturesDelegate.IsTileProviderConfigured();
        }

        public string GetTileProviderConfigurationMessage()
        {
            if (FeaturesDelegate != null)
            {
                return FeaturesDelegate.GetTileProviderConfigurationMessage();
            }
            return null;
        }

        public void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback)
        {
            if (FeaturesDelegate != null)
            {
                FeaturesDelegate.ConfigureTileProvider(view, popupPosition, callback);
            }
        }

        public Color GetColorForSeries(Widget widget, Color defaultColor, string fieldName, string categoryName)
        {
            if (FeaturesDelegate != null)
            {
                return FeaturesDelegate.GetColorForSeries(widget, defaultColor, fieldName, categoryName);
            }

            return defaultColor;
        }

        #region WidgetViewFeaturesDelegate

        /// <summary>
        /// Passes items through unchanged.
        /// </summary>
        public CPList MenuOpening(Widget widget, CPList items, string itemLocation, bool isInEditMode)
        {
            return items;
        }

        /// <summary>
        /// Turns the request-access button into a resend button, but only when the last error view
        /// offered request access.
        /// </summary>
        public void RequestAccessSent()
        {
            if (_canRequestAccess)
            {
                this.DashboardDelegate.SwapRequestAccessToResend(this, _widgetButtonErrorState, _widget._dashboard);
            }
        }

        #endregion

        /// <summary>
        /// Shows a warning with the cell limit when the table was truncated. It then rebuilds the
        /// drill breadcrumb from the visualization data spec, the title and the data, and
        /// re-applies title visibility and the description.
        /// </summary>
        private void UpdateHeader(bool reset)
        {
            if (_widget.Data != null && _widget.Data.Table.Truncated)
            {
                string warningMessage = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowingFirstXValues);
                warningMessage = NativeStringUtility.Replace(warningMessage, "%@", NativeStringUtility.ToString(_widget.Data.MaxCells));
                _header.ShowWidgetIndicator(EMIcons.Icons().GetWarningAlertIcon(ContextId), warningMessage);
            }
            else
            {
                _header.HideWidgetIndicator();
            }
            _header.SetDashboardTitle(_widget._dashboard.Title);
            CPList labelParts = DataSpevelviDex.GetDrillLabelParts(ContextId, _widget.Widget.VisualizationDataSpec, GetWidgetTitleLabelPart(), _widget.Data);

            _header.SetLabelParts(labelParts, reset);
            _header.SetTitleIsVisible(_widget.Widget.IsTitleVisible);
            SetWidgetDescription(_widget.Widget.Description);
            UpdateHeaderAccessibilityName(labelParts);
        }

        /// <summary>
        /// _descriptionText must be stored before the visibility update, because
        /// ShouldDescriptionBeVisible reads that field.
        /// </summary>
        private void SetWidgetDescription(string descriptionText)
        {
            this._header.SetWidgetDescription(descriptionText);
            this._descriptionView.SetText(descriptionText);
            this._descriptionText = descriptionText;
            UpdateDescriptionViewVisibility(CurrentHeight);
        }

        private void UpdateDescriptionViewVisibility(double height)
        {
            _descriptionView.IsHidden = !ShouldDescriptionBeVisible() || IsSmallAreaForDescription(height);
        }

        /// <summary>
        /// Inside the editor the description is hidden while the title is hidden there. Elsewhere
        /// it needs a visible title and non-blank text.
        /// </summary>
        private bool ShouldDescriptionBeVisible()
        {
            if (_isInEditorView && !_titleVisibleInEditorView)
            {
                return false;
            }
            return _widget.Widget.IsTitleVisible && !CPStringUtility.IsBlank(_descriptionText);
        }

        /// <summary>
        /// Heights below Densify(150) are too small for the description line. SizeChanged moves the
        /// text into the header's info icon in that case.
        /// </summary>
        private bool IsSmallAreaForDescription(double height)
        {
            return height < NativeUIUtility.Utility().Densify(150);
        }

        /// <summary>
        /// The last label part is used as the title's accessibility name. An empty list leaves the
        /// name unchanged.
        /// </summary>
        private void UpdateHeaderAccessibilityName(CPList labelParts)
        {
            if (labelParts.Count > 0)
            {
                var widgetTitle = (string)labelParts[labelParts.Count - 1];                               
                _header.SetAccessibilityNameForWidgetTitle(widgetTitle);
            }
        }

        /// <summary>
        /// Cancels any in-flight data request, unloads every child visualization, the filter bar
        /// and the spinner, and removes onboarding bubbles.
        /// </summary>
        public override void Unload()
        {
            base.Unload();

            if (_widget != null && _widget.CurrentDataRequestTask != null)
            {
                _widget.CurrentDataRequestTask.Cancel();
            }

            if (_viz != null)
            {
                _viz.Unload();
            }

            if (_rawDataViz != null)
            {
                _rawDataViz.Unload();
            }

            if (_quickFiltersGrid != null)
            {
                _quickFiltersGrid.Unload();
            }

            if (_loadingIndicator != null)
            {
                _loadingIndicator.Unload();
            }

            RVOnboardingUtility.Utility(ContextId).Unregister();

        }

        /// <summary>
        /// The overflow menu is available only in edit mode or while maximized.
        /// </summary>
        public override bool SupportsOverflow()
        {
            return IsEditMode || IsMaximized;
        }

        public override void TriggerOverflow()
        {
            ShowOverflowPopup();
        }

        /// <summary>
        /// The close action runs the caller's block first and then HideBanner. ShowBanner itself
        /// does not lay out, so the banner's frame and the visualization's offset are set on the
        /// next SizeChanged.
        /// </summary>
        public void ShowBanner(PathIcon icon, string text, string actionText, ObjectBlock actionBlock, bool allowClose, ExecutionBlock closeAction)
        {
            _showBanner = true;
            _bannerView.Show(icon, text, actionText, actionBlock, allowClose, new ExecutionBlock(() =>
            {
                if (closeAction != null)
                {
                    closeAction();
                }
                HideBanner();
            }));
        }

        public void HideBanner()
        {
            _showBanner = false;
            TriggerSizeChanged();
        }

        /// <summary>
        /// With no main visualization, the tile counts as ready.
        /// </summary>
        public bool IsVisualizationReadyToRender()
        {
           return _viz == null || _viz.IsReadyToRender();
        }

        public bool CanMaximizeVisualization()
        {
            return FeaturesDelegate.CanMaximizeVisualization();
        }

        public bool IsWidgetSelected()
        {
            return _isWidgetSelected;
        }

        #region CrossFilters
        public void WidgetCrossFilterFired(int rowIndex, int colIndex, CrossFilterActionType filterAction)
        {
            WidgetCrossFilterFired(rowIndex, colIndex, false, filterAction);
        }

        /// <summary>
        /// Turns a click on a data cell into a dashboard global filter and registers one undo entry
        /// for all the changes. Date fields share a single date cross-filter id; other fields get
        /// an id built from the data source item and the field name. It returns early with no
        /// delegate, a null cell value or no summarization field.
        /// </summary>
        private void WidgetCrossFilterFired(int rowIndex, int colIndex, bool noUndo, CrossFilterActionType filterAction)
        {
            if (DashboardDelegate == null)
            {
                return;
            }
            IDashboardDocument dashboard = this.WidgetWrapper._dashboard;
            Infragistics.ReportPlus.DashboardModel.Widget wrapperWidget = this.WidgetWrapper.Widget;
            CPList widgets = this.WidgetWrapper._dashboard.Widgets;         
            FiltersUtility.Utility(ContextId);
            TableCell cell = WidgetWrapper.Data.Table.GetCell(rowIndex, colIndex);
            object filterValue = cell.Value;
            if (filterValue == null)
            {
                return;
            }
            SummarizationDimensionField xCrossFilter = DataSpevelviDex.GetSummarizationField(wrapperWidget.VisualizationDataSpec, this.WidgetWrapper.Data, colIndex, rowIndex);
            if (xCrossFilter == null)
            {
                return;
            }
            string field = xCrossFilter.FieldName;

            //Source widget
            bool isUpdating = false;
            CPList widgetsUpdated = new CPList();

            GlobalFilter gf = null;
            bool isDateCrossFilter = xCrossFilter is SummarizationDateField;
            string gfId = isDateCrossFilter ? DateGlobalFilter.XFilteringGlobalFilterId : TabularGlobalFilter.CrossFilterId(this.WidgetWrapper.Widget.DataSpec.DataSourceItem.Id, field);

            int index = dashboard.GetGlobalFilterIndex(gfId);
            CPList undoSubActions = new CPList();

            if (index > -1)
            {
                gf = (GlobalFilter)dashboard.GlobalFilters[index];
            }


            // An existing filter owned by another widget changes owner. The old source widget gets
            // bound to the filter so it is now filtered by it, this widget is unbound, and this
            // widget becomes the source. Every undo step is inserted at the front, so undo runs
            // the steps in reverse order.
            if (gf != null)
            {
                //If the filter is assigned to a valid source widget, remove the binding
                if (gf.CrossFilteringSourceWidgetId != this.WidgetWrapper.Widget.Id)
                {
                    int sourceWidgetIndex = DashboardDocumentUtils.GetWidgetIndexById(dashboard, gf.CrossFilteringSourceWidgetId);
                    if (sourceWidgetIndex >= 0)
                    {
                        global::Infragistics.ReportPlus.DashboardModel.Widget prevSourceWidget = (Infragistics.ReportPlus.DashboardModel.Widget)dashboard.Widgets[sourceWidgetIndex];
                        if (FiltersUtility.GetBinding(prevSourceWidget, gf) == null)
                        {
                            global::Infragistics.ReportPlus.DashboardModel.Binding binding = FiltersUtility.CreateWidgetToGlobalFilterBinding(prevSourceWidget, gf);
                            if (binding != null)
                            {
                                if (prevSourceWidget.DataSpec.Bindings == null)
                                {
                                    prevSourceWidget.DataSpec.Bindings = new global::Infragistics.ReportPlus.DashboardModel.DataSpecBindings();
                                }
                                DataSpecBindings beforeChangeBindings = (DataSpecBindings)prevSourceWidget.DataSpec.Bindings.Clone();
                                undoSubActions.Insert(0, new ExecutionBlock(delegate
                                    {
                                        prevSourceWidget.DataSpec.Bindings = beforeChangeBindings;
                                    }));
                                prevSourceWidget.DataSpec.Bindings.Bindings.Add(binding);
                                widgetsUpdated.Add(prevSourceWidget);
                            }
                        }
                    }

                    if (FiltersUtility.GetBinding(wrapperWidget, gf) != null)
                    {
                        DataSpecBindings beforeChangeBindings = (DataSpecBindings)wrapperWidget.DataSpec.Bindings.Clone();
                        undoSubActions.Insert(0, new ExecutionBlock(delegate
                            {
                                wrapperWidget.DataSpec.Bindings = beforeChangeBindings;
                            }));
                        FiltersUtility.DisconnectWidgetFromGlobalFilter(wrapperWidget, gf);
                        widgetsUpdated.Add(wrapperWidget);
                    }

                    string prevValue = gf.CrossFilteringSourceWidgetId;
                    undoSubActions.Insert(0, new ExecutionBlock(delegate
                        {
                            DashboardDocumentUtils.GetGlobalFilter(dashboard, gfId).CrossFilteringSourceWidgetId = prevValue;
                        }));
                    FiltersUtility.DisconnectWidgetFromGlobalFilter(wrapperWidget, gf);
                    gf.CrossFilteringSourceWidgetId = wrapperWidget.Id;
                }
                isUpdating = true;
            }

            // A newly created filter is removed again on undo.
            if (gf == null) {
                undoSubActions.Insert(0, new ExecutionBlock(delegate {
                    DashboardDocumentUtils.RemoveGlobalFilter(dashboard, gfId);
                }));
            }

            if(isDateCrossFilter)
            {
                DateGlobalFilter dateFilter;
                if(gf == null)
                {
                    dateFilter = new DateGlobalFilter();
                    dateFilter.Id = DateGlobalFilter.XFilteringGlobalFilterId;
                    dateFilter.CrossFilteringSourceWidgetId = this.WidgetWrapper.Widget.Id;
                    this.WidgetWrapper._dashboard.AddGlobalFilter(dateFilter);
                    gf = dateFilter;
                } else
                {
                    dateFilter = (DateGlobalFilter)gf;
                    DashboardDateRuleType oldRuleType = dateFilter.RuleType;
                    DateRange oldDateRange = dateFilter.CustomDateRange;
                    undoSubActions.Insert(0, new ExecutionBlock(delegate {
                        DateGlobalFilter _dateFilter = (DateGlobalFilter)DashboardDocumentUtils.GetGlobalFilter(dashboard, gfId);
                        _dateFilter.RuleType = oldRuleType;
                        _dateFilter.CustomDateRange = oldDateRange;
                    }));
                }

                // Date cross-filters become a custom range for the clicked time frame. The frame
                // comes from the cell's hierarchy level and the column's fiscal-year start month.
                dateFilter.RuleType = DashboardDateRuleType.Custom;
                global::Infragistics.ReportPlus.DashboardModel.DimensionColumnSpec dimenColSpec = DataSpevelviDex.GetDimensionColumnSpec(wrapperWidget.VisualizationDataSpec, colIndex);
                SummarizationDateField dateXAxis = (SummarizationDateField)xCrossFilter;
                DashboardDateAggregationType aggregationType = AdHocUtility.GetDateAggregationType(((HierarchyCell)cell).LevelUniqueName);
                DateRange dateRange = AdHocUtility.CreateDateTimeRangeForTimeFrame(dimenColSpec.DateFiscalYearStartMonth, (DateTime)filterValue, aggregationType);
                dateFilter.CustomDateRange = dateRange;
            } else {
                TabularGlobalFilter filter;
                CPList currentSelectedValues = null;
                // A new tabular filter is dynamic, allows multiple and empty selections, and works
                // on a clone of this widget's DataSpec.
                if (gf == null) //No filter defined yet
                {
                    filter = new TabularGlobalFilter();
                    filter.Id = gfId;
                    filter.CrossFilteringSourceWidgetId = this.WidgetWrapper.Widget.Id;
                    filter.AllowEmptySelection = true;
                    filter.AllowMultipleSelection = true;
                    filter.IsDynamic = true;
                    filter.Title = field;
                    filter.SelectedFieldName = field;
                    filter.DataSpec = (TabularDataSpec)CloneUtils.CloneObject(this.WidgetWrapper.Widget.DataSpec);
                    
                    this.WidgetWrapper._dashboard.AddGlobalFilter(filter);
                    
                }
                else
                {
                    filter = (TabularGlobalFilter)gf;
                    List<GlobalFilterSelectedItem> oldSelectedItems = new List<GlobalFilterSelectedItem>();
                    DashboardModelUtils.AddRange(filter.SelectedItems, oldSelectedItems);
                    undoSubActions.Insert(0, new ExecutionBlock(delegate {
                        ((TabularGlobalFilter)DashboardDocumentUtils.GetGlobalFilter(dashboard, gfId)).SelectedItems = oldSelectedItems;
                    }));
                    // Prior selections are kept unless the action is ReplaceFilter. The clicked
                    // value is added first unless the action is RemoveFromFilter, and the kept
                    // values follow. With a current selection {A, B}: RemoveFromFilter on B gives
                    // {A}, ReplaceFilter on C gives {C}, and any other action on C gives {C, A,
                    // B}.
                    currentSelectedValues = filterAction == CrossFilterActionType.ReplaceFilter ? null : FiltersUtility.GetSelectedValuesFromFilter(filter);
                    filter.SelectedItems.Clear();
                }
                GlobalFilterSelectedItem selectedValue = new GlobalFilterSelectedItem();

                if (filterAction != CrossFilterActionType.RemoveFromFilter)
                {
                    selectedValue.FieldValues.SetObjectValue(field, filterValue);
                    filter.SelectedItems.Add(selectedValue);
                }

                if (currentSelectedValues != null)
                {
                    for (int i = 0; i < currentSelectedValues.Count; i++)
                    {
                        object val = currentSelectedValues[i];
                        if (!(filterAction == CrossFilterActionType.RemoveFromFilter && object.Equals(val, filterValue)))
                        {
                            selectedValue = new GlobalFilterSelectedItem();
                            selectedValue.FieldValues.SetObjectValue(field, val);
                            filter.SelectedItems.Add(selectedValue);
                        }
                    }
                }
                gf = filter;
            }
            
            if (gf == null)
            {
                return;
            }

            //Other widgets
            for (int i = 0; i < widgets.Count; i++)
            {
                global::Infragistics.ReportPlus.DashboardModel.Widget widget = (Infragistics.ReportPlus.DashboardModel.Widget)widgets[i];
                if (widget != this.WidgetWrapper.Widget)
                {
                    Binding newBinding;
                    if (isUpdating)
                    {
                        newBinding = FiltersUtility.GetBinding(widget, gf);
                    }
                    else
                    {
                        newBinding = FiltersUtility.CreateWidgetToGlobalFilterBinding(widget, gf);
                        if (newBinding != null)
                        {
                            if (widget.DataSpec.Bindings == null)
                            {
                                widget.DataSpec.Bindings = new global::Infragistics.ReportPlus.DashboardModel.DataSpecBindings();
                            }
                            DataSpecBindings beforeChangeBindings = (DataSpecBindings)widget.DataSpec.Bindings.Clone();
                            undoSubActions.Insert(0, new ExecutionBlock(delegate
                                {
                                    widget.DataSpec.Bindings = beforeChangeBindings;
                                }));
                            widget.DataSpec.Bindings.Bindings.Add(newBinding);
                        }
                    }
                    if (newBinding != null && !widgetsUpdated.Contains(widget))
                    {
                        widgetsUpdated.Add(widget);
                    }
                }
            }

            //If we changed the main date cross filter then other widgets might connect to it
            if(isDateCrossFilter)
            {
                // Changing the date cross-filter can affect widgets connected to the main date
                // filter, so those are reloaded too.
                FiltersUtility.AddMainDateGlobalFilterConnectedWidgets(widgetsUpdated, dashboard);
            }

            // Reloads the affected widgets and notifies the dashboard. The undo list ends by
            // reloading them and re-announcing the filter as updated or deleted.
            DashboardDelegate.UpdateWidgetsData(widgetsUpdated, true);
            DashboardDelegate.GlobalFiltersUpdatedWhileInViewMode();
            undoSubActions.Add(new ExecutionBlock(delegate
                {
                    DashboardDelegate.UpdateWidgetsData(widgetsUpdated);
                    DashboardDelegate.GlobalFiltersUpdatedWhileInViewMode();
                }));

            int gfIndex = dashboard.GetGlobalFilterIndex(gf.Id);
            if (isUpdating)
            {
                DashboardDelegate.GlobalFilterUpdated(gf, gfIndex);
            }
            else
            {
                DashboardDelegate.GlobalFilterAdded(gf, gfIndex);
            }
            undoSubActions.Add(new ExecutionBlock(delegate
                        {
                            if (isUpdating)
                            {
                                DashboardDelegate.GlobalFilterUpdated(DashboardDocumentUtils.GetGlobalFilter(dashboard, gfId), gfIndex);
                            }
                            else
                            {
                                DashboardDelegate.GlobalFilterDeleted(gf, gfIndex);
                            }
                        }));
            // Redo calls this method again with noUndo set, so redoing does not add another undo
            // entry.
            if (!noUndo)
            {
                DashboardDelegate.AddUndoRedoChange(new ExecutionBlock(delegate
                {
                    for (int i = 0; i < undoSubActions.Count; i++)
                    {
                        ((ExecutionBlock)undoSubActions[i]).Invoke();
                    }
                }), new ExecutionBlock(delegate{
                    WidgetCrossFilterFired(rowIndex, colIndex, true, filterAction);
                }));
            }
        }
        #endregion

        /// <summary>
        /// A null title becomes an empty string, so the label-part list never holds null.
        /// </summary>
        private string GetWidgetTitleLabelPart()
        {
            return _widget.Widget.Title != null ? _widget.Widget.Title : "";
        }
    }
}
