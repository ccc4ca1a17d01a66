/*
 * Shows one dashboard and lets the user view, edit and export it. DashboardView holds the
 * dashboard document and a WidgetWrapper list that runs parallel to the document's widgets. It
 * also owns a header, a global filters bar and a FlowLayoutView, which asks this class for cells,
 * block sizes and moves. Setting a dashboard builds the wrappers and subviews, then loads each
 * widget's data, resource or error through the data layer; results are posted back to the main
 * thread and counted, so pending exports and the DataReceived event wait until every widget has
 * finished. Edits are applied at once and recorded as undo/redo closure pairs, and the undo item
 * on top of the stack at save time decides whether unsaved changes exist. Exports build hidden
 * copies of this view, capture them through a chain of callbacks and hand an export object to the
 * delegate.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DashboardModel.Xml;
using CPCore;
using CPCore.Notifications;
using CPCore.Popups;
using CPCore.RevealImagery;
using Reveal.Sdk;

using CPUI;
using CPUI.Keyboard;
using Reveal.Sdk.Utilities;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;

using PlatformTypes = CPCore.Utils.PlatformTypes;
namespace Infragistics
{
    /// <summary>
    /// Serves as data source and edit delegate for its own flow layout and as delegate for its
    /// widget views and header, so most callbacks from those child views come back into this class.
    /// </summary>
    public class DashboardView : CPUI.CPView, FlowLayoutViewDataSource, FlowLayoutDataSource, FlowLayoutViewEditDelegate, WidgetViewDelegate, WidgetViewFeaturesDelegate, DashboardHeaderDelegate
    {
        /// <summary>
        /// Host callbacks. Most feature queries below return false when it is null, and a few
        /// return true. Several members (editor opening and closing, ShowChangeDataSource,
        /// CanAddDashboardFilter) call it directly and therefore need it set.
        /// </summary>
        [WeakAttribute]
        public DashboardViewDelegate Delegate;

        [WeakAttribute]
        public DashboardViewNavigationDelegate NavigationDelegate;

        [WeakAttribute]
        public DashboardViewLinkingDelegate LinkingDelegate;

        /// <summary>
        /// Fans document-level events (widget added, moved, deleted or updated, title changes,
        /// global filter changes, has-changes) out to every listener registered through
        /// AddDocumentDelegate.
        /// </summary>
        private DashboardViewDelegateSupport _documentDelegate;
        /// <summary>
        /// A fresh unique id per view instance, handed to every WidgetView it creates and used to
        /// unregister from RPSelectedWidgetViewManager when edit mode starts and when the view
        /// unloads.
        /// </summary>
        private string _widgetViewManagerId;
        /// <summary>
        /// Created lazily by ShowEmptyState and then only hidden or shown, never removed.
        /// </summary>
        private CPUI.CPEmptyStateView _emptyState;
        /// <summary>
        /// At most one stripe is kept; AddErrorStripe removes the previous one before adding a new
        /// one, and HasConflictedDashboard reports whether one is present.
        /// </summary>
        private RPErrorStripe _errorStripe;
        protected DashboardHeaderView HeaderView;
        protected GlobalFiltersView _globalFiltersGrid;
        private CPViewBase _globalFiltersContainer;
        private FlowLayoutView _flowLayout;

        /// <summary>
        /// Last parameters applied; CreateDashboardViewForExport copies them through a JSON round
        /// trip so the export view can change them without touching this instance.
        /// </summary>
        protected DashboardViewParameters _dashParams;
        protected IDashboardDocument _dashboard;
        /// <summary>
        /// Deep clone taken by UpdateLastSaved at load and after each save; DiscardChanges clones
        /// it again to rebuild the dashboard.
        /// </summary>
        protected IDashboardDocument _lastSavedDashboard;
        /// <summary>
        /// Entry i wraps _dashboard.Widgets[i]; add, delete and move change both lists at the same
        /// index, and many methods index one list with a position found in the other.
        /// </summary>
        protected CPList _widgets; // [WidgetWrapper]
        /// <summary>
        /// Id of the widget open in the editor, cleared by RemoveVisualizationFromStorage; its
        /// backup is deleted under this id.
        /// </summary>
        private string _edittingWidgetId;
        private Widget _edittingWidget;
        /// <summary>
        /// Set by VisualizationRestored and consumed once by SizeChanged, which reopens the
        /// restored widget in the editor after the layout exists.
        /// </summary>
        private bool _editWidgetNeedsRestoring;
        /// <summary>
        /// Together with _errorWidgetCount, counts widgets that finished loading since the last
        /// NotifyWidgetsRetrievingData reset; AllWidgetAreLoaded compares the sum with the widget
        /// count.
        /// </summary>
        private int _loadedWidgetCount;
        private int _errorWidgetCount;
        private IUndoRedo _undoRedo;
        /// <summary>
        /// Undo item that was on top of the stack when the dashboard was last saved, or null when
        /// the stack was empty then; HasUnsavedChanges compares it by reference with the current
        /// top.
        /// </summary>
        private IUndoRedoItem _lastSavedUndoRedoItem;
        /// <summary>
        /// Width and height of the flow layout grid in blocks; widget spans are counted against it,
        /// so an auto layout span of 20 is a third of the row.
        /// </summary>
        private static int _flowLayoutMaxWidth = 60;

        /// <summary>
        /// Index of the maximized widget, or -1 when none. It can be set before the flow layout
        /// exists; SizeChanged then maximizes that item once the layout has a size.
        /// </summary>
        public int MaximizedWidgetIndex = -1;
        private bool _isMaximized;
        public IDashboardDocument RestoreLatestDashboard;
        public bool IsRestoredDashboard;
        private bool _widgetHidesGlobalFilters;
        /// <summary>
        /// Turned off for export views so maximize and minimize happen without animation.
        /// </summary>
        private bool _supportsFlowLayoutAnimations = false;
        /// <summary>
        /// Extra bottom space, 100 density-independent units, given to the flow layout while
        /// editing so resize handles near the bottom stay reachable.
        /// </summary>
        private double _flowLayoutBottomInset;

        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("DashboardViewController");

        protected CPList _missingDatasources; // [BaseDataSource]
        protected CPList _validDatasources; // [BaseDataSource]

        private CPView _stripeWatermark;
        private CPWatermark _backgroundWatermark;
        /// <summary>
        /// Ensures CheckSharedAccess is scheduled at most once per view, even when parameters are
        /// applied many times.
        /// </summary>
        private bool _checkSharedAccessInvoked;
        /// <summary>
        /// Set when parameters ask for the shared access check before ViewLoaded runs; ViewLoaded
        /// then schedules the check.
        /// </summary>
        private bool _checkSharedAccessPending;
        private bool _viewLoaded;
        /// <summary>
        /// Export format requested while some widgets were still loading. Each finished widget load
        /// checks it and, once all are loaded, restarts ExportDashboardData with it; cancelling the
        /// progress clears it.
        /// </summary>
        private string _waitingDataForExportFormat;

        protected bool _isClosing;
        /// <summary>
        /// True for the hidden copies used for capture; they skip the header, error stripe and
        /// empty state in SizeChanged, disable viz animations and header tools on widget views, and
        /// never auto-select the single widget.
        /// </summary>
        private bool _isDashboardViewForExport;

        protected CPList _customVisualizationTypes; //[RPChartTypeConfiguration]
        /// <summary>
        /// Chart type configurations keyed by VisualizationHelper.UniqueIdentifier; an empty or
        /// null dictionary makes IsVisualizationTypeEnabled return false for every type.
        /// </summary>
        protected CPDictionary _chartTypes;
        private RVTimerSupport _timerSupport;

        private bool _hasSetInitialParams;
        /// <summary>
        /// Registration id returned when the flow layout is registered as a keyboard paging
        /// container; it is unregistered while a widget is maximized and in Unload.
        /// </summary>
        private string _pagingRegId;

        public WidgetClickedBlock WidgetClickedBlock;
        public CancelableTooltipShowingBlock TooltipShowingBlock;
        public WidgetLinkingBlock WidgetLinkingBlock;
        public WidgetLinkingUrlBlock WidgetLinkingUrlBlock;

        private bool _showBreadcrumb = true;
        private bool _showBreadcrumbDashboardTitle = true;

        protected virtual bool IsSingleVisualizationMode
        {
            get
            {
                return _isSingleVisualizationMode;
            }
            set
            {
                _isSingleVisualizationMode = value;
            }
        }

        public virtual bool ShowBreadcrumb
        {
            get
            {
                return _showBreadcrumb;
            }
            set
            {
                _showBreadcrumb = value;
            }
        }

        public virtual bool ShowBreadcrumbDashboardTitle
        {
            get
            {
                return _showBreadcrumbDashboardTitle;
            }
            set
            {
                _showBreadcrumbDashboardTitle = value;
            }
        }

        public DashboardView(string contextId) : this(contextId, false)
        {

        }

        /// <summary>
        /// Builds the header at once but leaves the flow layout and filters bar for EnsureSubViews,
        /// which runs only after a dashboard is set.
        /// </summary>
        public DashboardView(string contextId, bool forExport) : base(contextId)
        {
            _undoRedo = UndoRedo.Create();
            _widgets = new CPList();
            _timerSupport = new RVTimerSupport(contextId);
            _supportsFlowLayoutAnimations = false;
            _isDashboardViewForExport = forExport;
            // An export view applies layout changes without animation so that each capture sees
            // the final positions.
            _supportsFlowLayoutAnimations = !forExport;
            _flowLayoutBottomInset = NativeUIUtility.Utility().Densify(100);
            _widgetViewManagerId = NativeStringUtility.GenerateUID();
            // Subclasses can supply a different header through CreateDashboardViewHeaderView; the
            // header reports its button actions back through HeaderActionInvoked.
            HeaderView = CreateDashboardHeaderView();
            HeaderView.Delegate = this;
            AddSubview(HeaderView);
            _documentDelegate = new DashboardViewDelegateSupport();
            UIUtility.SetAccessibilityName(this, "DashboardView");
        }

        protected virtual DashboardHeaderView CreateDashboardHeaderView()
        {
            return new DashboardHeaderView(this.ContextId);
        }

        public CPList DashboardDataSources
        {
            // Returns a new empty list when no dashboard is set, so adding to it changes nothing.
            get { return _dashboard != null ? _dashboard.DataSources : new CPList(); }
        }

        public void SetDashboardParamaters(DashboardViewParameters dashParams)
        {
            this._dashParams = dashParams;
        }

        /// <summary>
        /// A null dashboard is only stored and builds nothing; CloseDashboard is the call that
        /// tears the subviews down.
        /// </summary>
        public void SetDashboard(IDashboardDocument dashboard)
        {
            _dashboard = dashboard;
            if (_dashboard != null)
            {
                SetDashboardAndWidgets();
            }
        }

        public bool IsEmptyState
        {
            get
            {
                return HeaderView.IsEmptyState;
            }
        }

        /// <summary>
        /// Creates the empty state view on first use and triggers a layout only then; later calls
        /// just unhide it, and SizeChanged places it below the header while it is visible.
        /// </summary>
        public void ShowEmptyState()
        {
            HeaderView.IsEmptyState = true;
            if (_emptyState == null)
            {
                _emptyState = CreateEmptyStateView();
                _emptyState.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
                AddSubview(_emptyState);
                TriggerSizeChanged();
            }
            _emptyState.IsHidden = false;
        }

        protected virtual CPUI.CPEmptyStateView CreateEmptyStateView()
        {
            return new CPUI.CPEmptyStateView(this.ContextId, EMIcons.Icons().GetEmptyStateVisualizationsIcon(),
           NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmtpyDashboardRepositoryTitle),
           NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmtpyDashboardRepositorySubTitle));
        }

        /// <summary>
        /// Does nothing before ShowEmptyState has run, so the header's empty-state flag is only
        /// cleared together with hiding the view.
        /// </summary>
        private void HideEmptyState()
        {
            if (_emptyState != null)
            {
                HeaderView.IsEmptyState = false;
                _emptyState.IsHidden = true;
            }
        }

        private bool _isSingleVisualizationMode;

        private bool _isEditting;

        public bool IsEditting
        {
            get
            {
                return _isEditting;
            }
            // Runs the enter or exit sequence only when the value changes. ExitEditMode may put
            // the field back to true while the unsaved-changes prompt is open, so a later false
            // triggers the prompt again.
            set
            {
                if (_isEditting != value)
                {
                    _isEditting = value;
                    UpdateEditingState();
                }
            }
        }

        /// <summary>
        /// The URL is updated after either transition so the navigation state reflects edit mode;
        /// when exit is deferred by the prompt, the URL is still updated with edit mode on.
        /// </summary>
        private void UpdateEditingState()
        {
            if (_isEditting)
            {
                EnterEditMode();
            }
            else
            {
                ExitEditMode();
            }
            if (NavigationDelegate != null)
            {
                NavigationDelegate.UpdateUrl();
            }
        }

        /// <summary>
        /// Unregisters this dashboard from the selected-widget manager, switches header and flow
        /// layout to editing, lets subclasses react, resizes the layout (its bottom inset changes
        /// in edit mode) and tells the delegate last.
        /// </summary>
        private void EnterEditMode()
        {
            RPSelectedWidgetViewManager.UnregisterDashboard(_widgetViewManagerId);
            HeaderView.SetIsEditing(IsEditting);
            UpdateUndoRedoButtons();
            if (_flowLayout != null)
            {
                _flowLayout.IsEditable = true;
            }
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.EnterEditMode();
            }
            EditModeEntered();

            // _hasSetInitialParams becomes true only at the end of SetDashboardAndWidgets, so an
            // empty dashboard switched to edit mode during its first load resizes without
            // animation, as does a view with a maximized widget.
            if (_hasSetInitialParams && MaximizedWidgetIndex == -1) //Don't animate the change if  diring initial configuration to prevent the widgets from jumping to their size
            {
                Animate(this.CurrentTheme.AnimationDuration, () => { TriggerSizeChanged(); }, null);
            }
            else
            {
                TriggerSizeChanged();
            }

            if (Delegate != null)
            {
                Delegate.EnterEditMode();
            }
        }

        protected virtual void EditModeEntered()
        {            
        }

        protected virtual void EditModeEnded()
        {            
        }

        protected virtual void ShowOnBoardingSaveDashboard()
        {
        }

        /// <summary>
        /// When the user leaves edit mode with unsaved changes, or while showing a restored
        /// dashboard, the delegate is asked to prompt and must later call DashboardSaved or
        /// DiscardChanges; both end by setting IsEditting to false with no changes left, which
        /// reaches EndEditMode.
        /// </summary>
        private void ExitEditMode()
        {
            if (HasUnsavedChanges() || IsRestoredDashboard)
            {
                _isEditting = true; // Since we dont know yet user choice and view is still in edit mode just keep it that way
                if (Delegate != null)
                {
                    Delegate.PromptForUnsavedChanges(this, _dashboard);
                }
            }
            else
            {
                EndEditMode();
            }
        }

        /// <summary>
        /// Turns off editing in the flow layout, header and filters, relayouts, and drops the undo
        /// history so the next edit session starts clean.
        /// </summary>
        private void EndEditMode()
        {
            if (_flowLayout != null)
            {
                _flowLayout.IsEditable = false;
                // Reset(false) rebuilds item positions from the data source, dropping any
                // transient edit-mode state in the layout.
                _flowLayout.Reset(false);
            }
            HeaderView.SetIsEditing(false);
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.EndEditMode();
            }
            EditModeEnded();
            Animate(this.CurrentTheme.AnimationDuration, () => { TriggerSizeChanged(); }, null);
            TriggerSizeChanged(); // This has been added for to update  editor change of ds since animate is not currently called when edit changes
            // The undo stack is replaced, so edits made before leaving edit mode can no longer be
            // undone, and HasUnsavedChanges restarts from an empty stack with no saved item.
            ClearUndoRedo();
            _lastSavedUndoRedoItem = null;
            UpdateUndoRedoButtons();
            if (Delegate != null)
            {
                Delegate.ExitEditMode();
            }
        }

        public void EnableLinkingBack()
        {
            HeaderView.ShowLinkedBackButton(true);
        }

        /// <summary>
        /// The shared access check is delayed half a second after the view loads; if
        /// ApplyParamsOnView asked for it earlier, only the pending flag was set and the check is
        /// started here.
        /// </summary>
        public void ViewLoaded()
        {
            _viewLoaded = true;
            if (_checkSharedAccessPending)
            {
                _checkSharedAccessPending = false;
                _timerSupport.RunLaterOnMainThread(0.5, () =>
                {
                    CheckSharedAccess();
                });
            }
        }

        /// <summary>
        /// Applies navigation parameters: edit mode, global filter values, maximized widget, widget
        /// backup restore and the shared access check. It is called from SetDashboardAndWidgets and
        /// can be called again later with new parameters.
        /// </summary>
        public void ApplyParamsOnView(DashboardViewParameters param)
        {
            _dashParams = param;

            if (param != null && _dashboard != null)
            {
                // An empty dashboard opens in edit mode when the delegate allows editing, even if
                // the parameters do not ask for it.
                IsEditting = param.IsEditting || (_dashboard.Widgets.Count == 0 && CanEdit());

                // The three dictionaries are keyed by the filter's position as a string; for
                // example a GlobalFiltersSelectedItems entry under "1" replaces the selected items
                // of _dashboard.GlobalFilters[1] only when that filter is data-source based.
                if (NativeDataLayerUtility.GetJsonKeysList(param.GlobalFiltersSelectedItems).Count > 0
                    || NativeDataLayerUtility.GetJsonKeysList(param.GlobalDateFiltersRanges).Count > 0
                    || NativeDataLayerUtility.GetJsonKeysList(param.GlobalFilters).Count > 0)
                {
                    for (int i = 0; i < _dashboard.GlobalFilters.Count; i++)
                    {
                        GlobalFilter filter = (GlobalFilter)_dashboard.GlobalFilters[i];
                        if (filter is DataSourceBasedGlobalFilter)
                        {
                            DataSourceBasedGlobalFilter catFilter = (DataSourceBasedGlobalFilter)filter;
                            if (JsonUtility.ContainsKey(param.GlobalFiltersSelectedItems, i.ToString()))
                            {
                                catFilter.SelectedItems = (List<GlobalFilterSelectedItem>)param.GlobalFiltersSelectedItems[i.ToString()];
                            }
                        }
                        else if (filter is DateGlobalFilter)
                        {
                            DateGlobalFilter dateFilter = (DateGlobalFilter)filter;
                            // For a date filter a custom range under the same key wins; only when
                            // there is none is the rule type copied from a DateGlobalFilter in
                            // GlobalFilters.
                            if (JsonUtility.ContainsKey(param.GlobalDateFiltersRanges, i.ToString()))
                            {
                                dateFilter.RuleType = DashboardDateRuleType.CustomDateRange;
                                dateFilter.CustomDateRange = (DateRange)param.GlobalDateFiltersRanges[i.ToString()];
                            }
                            else if (JsonUtility.ContainsKey(param.GlobalFilters, i.ToString()))
                            {
                                object filterItem = param.GlobalFilters[i.ToString()];
                                if (filterItem is DateGlobalFilter)
                                {
                                    dateFilter.RuleType = (filterItem as DateGlobalFilter).RuleType;
                                }
                            }
                        }
                    }
                }

                if (_globalFiltersGrid != null)
                {
                    // The filters bar is given the dashboard again so it shows the values just
                    // applied; on first load it is still null here and EnsureSubViews builds it
                    // later with these values.
                    _globalFiltersGrid.SetDashboard(_dashboard, false); // Set it again with new filter values
                }

                // Looks the id up among the widgets; when the flow layout does not exist yet only
                // the index is stored, and SizeChanged maximizes it later.
                if (param.MaximizedWidgetId != null && MaximizedWidgetIndex == -1)
                {
                    for (int i = 0; i < _dashboard.Widgets.Count; i++)
                    {
                        if (((Widget)_dashboard.Widgets[i]).Id == param.MaximizedWidgetId)
                        {
                            MaximizedWidgetIndex = i;
                            if (this._flowLayout != null)
                            {
                                this._flowLayout.MaximizeItem(i, false);
                            }
                        }
                    }
                }
                else if (param.MaximizedWidgetId == null && MaximizedWidgetIndex != -1)
                {
                    if (this._flowLayout != null)
                    {
                        this._flowLayout.Minimize(this._supportsFlowLayoutAnimations);
                    }
                    MaximizedWidgetIndex = -1;
                }

                // A widget backup is restored only during the first application of parameters,
                // before SetDashboardAndWidgets finishes, so later navigation does not reopen the
                // editor.
                if (!CPStringUtility.IsNullOrEmpty(param.EdittingWidgetId) && !_hasSetInitialParams)
                {
                    RestoreVisualizationBackup(param.EdittingWidgetId);
                }

                // The check runs once per view. If the view has not loaded yet, ViewLoaded starts
                // it after the same half-second delay.
                if (_dashParams.InvokeCheckSharedAccess && !_checkSharedAccessInvoked)
                {
                    _checkSharedAccessInvoked = true;
                    if (_viewLoaded)
                    {
                        _timerSupport.RunLaterOnMainThread(0.5, () =>
                        {
                            CheckSharedAccess();
                        });
                    }
                    else
                    {
                        _checkSharedAccessPending = true;
                    }
                }
            }
        }

        protected virtual void RestoreVisualizationBackup(string widgetId)
        {            
        }

        public virtual void SaveVisualizationBackup(Widget widget)
        {            
        }

        protected virtual void DeleteVisualizationBackup(string widgetId)
        {            
        }

        private string _editorPopupId;

        /// <summary>
        /// Keeps the popup id so CloseWidgetEditorView can close that same popup; a second call
        /// overwrites the stored id.
        /// </summary>
        public void ShowWidgetEditorView(CPUI.CPViewBase relativeView, CPViewBase editorView)
        {
            _editorPopupId = CPPopupManager.ShowModalDialogWithViewNoNavbar(relativeView, editorView, true);
        }

        public void CloseWidgetEditorView()
        {
            CPPopupManager.Manager(ContextId).ClosePopup(_editorPopupId, true);
        }

        /// <summary>
        /// Records one undo entry whose undo restores the single old snapshot and whose redo
        /// reapplies all new snapshots, then applies the change right away and refreshes the
        /// filters bar.
        /// </summary>
        public void ApplyGlobalFilterChange(CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots)
        {
            AddUndoRedoChange(() => { ApplyUndoRedoToGlobalFilter(result, oldSnapshot); }, () => { ApplyUndoRedoToGlobalFilters(result, newSnapshots); });
            ApplyUndoRedoToGlobalFilters(result, newSnapshots);

            UpdateGlobalFilters();
        }

        /// <summary>
        /// Called with the widget read back from a backup; SizeChanged picks it up once and reopens
        /// it in the editor.
        /// </summary>
        protected void VisualizationRestored(object restoredWidget)
        {
            if (restoredWidget != null)
            {
                _edittingWidget = (Widget)restoredWidget;
                _editWidgetNeedsRestoring = true;
            }
        }

        /// <summary>
        /// Fills the wrapper list, applies parameters, builds subviews and starts data loading. A
        /// wrapper is added only for widgets that no existing wrapper holds by reference, so
        /// wrappers preset by CreateDashboardViewForExport, together with their data, are kept.
        /// </summary>
        protected virtual void SetDashboardAndWidgets()
        {
            LoadHeaderViewProperties();
            HeaderView.Dashboard = _dashboard;
            UpdateLastSaved();

            int widgetCount = _dashboard.Widgets.Count;

            for (int i = 0; i < widgetCount; i++)
            {
                Widget w = (Widget)_dashboard.Widgets[i];
                bool widgetExists = false;
                // Reference comparison over the wrapper list for each widget; with n widgets this
                // is n times n checks.
                for (int j = 0; j < _widgets.Count; j++)
                {
                    if (((WidgetWrapper)_widgets[j]).Widget == w)
                    {
                        widgetExists = true;
                        break;
                    }
                }
                if (!widgetExists)
                {
                    WidgetWrapper wrapper = new WidgetWrapper(ContextId, w, _dashboard);
                    // Wrappers created while the delegate reports export mode are told to suspend
                    // their adornments.
                    wrapper.SuspendAdornments = Delegate != null && Delegate.IsInExportMode();
                    _widgets.Add(wrapper);
                }
            }

            // Runs before EnsureSubViews, so on first load the flow layout and filters bar are
            // still null; ApplyParamsOnView then only records values and EnsureSubViews picks them
            // up.
            ApplyParamsOnView(_dashParams);

            if (WatermarkType != DashboardWatermarkType.None && _stripeWatermark == null)
            {
                AddStripeWatermark();
            }

            EnsureSubViews();

            // A dashboard without widgets shows the empty state and opens in edit mode so the user
            // can add visualizations.
            if (widgetCount == 0)
            {
                ShowEmptyState();
                IsEditting = true;
            }

            ProgressHelper.HideProgress(this, false);
            // From here on, ApplyParamsOnView no longer restores widget backups and EnterEditMode
            // animates its resize.
            _hasSetInitialParams = true;
        }

        public virtual DashboardWatermarkType WatermarkType
        {
            get { return DashboardWatermarkType.None; }
        }

        /// <summary>
        /// Reads each header capability from the delegate-backed queries below; most of them come
        /// back false when there is no delegate.
        /// </summary>
        protected virtual void LoadHeaderViewProperties()
        {
            HeaderView.SetShowRefresh(this.ShowRefresh());
            HeaderView.SetShowInteractions(ShowInteractions());
            HeaderView.SetCanEdit(CanEdit());
            HeaderView.SetShowExportImage(ShowExportImage());
            HeaderView.SetShowExportToExcel(ShowExportToExcel());
            HeaderView.SetShowExportToPowerPoint(ShowExportToPowerPoint());
            HeaderView.SetShowExportToPDF(ShowExportToPDF());
            HeaderView.SetShowMenu(ShowMenu());
            HeaderView.SetCanAdd(Delegate != null && Delegate.CanDashboardViewAddVisualization());
            HeaderView.SetCanSaveAs(CanSaveAs());
            HeaderView.SetShowChangeTheme(ShowChangeTheme());
        }

        /// <summary>
        /// Adds the trial or unlicensed stripe over a semi-transparent tooltip-colored background;
        /// SizeChanged anchors it at the bottom right.
        /// </summary>
        private void AddStripeWatermark()
        {
            string messageKey = WatermarkType == DashboardWatermarkType.Trial
            ? EMLocalizationKeys.RevealSDKTrial
            : EMLocalizationKeys.RevealSDKUnlicensed;

            this._stripeWatermark = new RPErrorStripe(ContextId, EMIcons.Icons().GetWarningAlertIcon(ContextId),
                NativeEMLocalizeUtil.Localize(messageKey), null, null);
            _stripeWatermark.SetBackgroundColor(ColorUtility.ApplyAlphaToNativeColor((int)153, CurrentTheme.TooltipColor.Native));
            this.AddSubview(this._stripeWatermark);
        }

        /// <summary>
        /// Returns the live wrapper list, so a caller that changes it also changes this view's
        /// state.
        /// </summary>
        public CPList GetWidgets()
        {
            return _widgets;
        }

        public string GetEdittingWidgetId()
        {
            return _edittingWidgetId;
        }

        public void ToImage(ObjectBlock gotImageCallback)
        {
            ExportImageWithCallback(gotImageCallback);
        }

        /// <summary>
        /// Builds the title, theme, filters bar and flow layout once per dashboard, since
        /// CloseDashboard nulls _flowLayout. Without a dashboard it only shows progress.
        /// </summary>
        private void EnsureSubViews()
        {
            if (_dashboard != null && _flowLayout == null)
            {
                View_RefreshTitle();
                HeaderView.ApplyTheme(DashboardThemeManager.Manager(ContextId).GetTheme(_dashboard.ThemeId));
                // Filter changes made in the bar record an undo entry (old snapshot back, new
                // snapshots again) and are applied immediately, like ApplyGlobalFilterChange but
                // without refreshing the bar afterwards.
                _globalFiltersGrid = new GlobalFiltersView(CreateDataClientFactory(), ContextId, _dashboard, (result, oldSnapshot, newSnapshots) => {
                AddUndoRedoChange(() => { ApplyUndoRedoToGlobalFilter(result, oldSnapshot); }, () => { ApplyUndoRedoToGlobalFilters(result, newSnapshots); });
                ApplyUndoRedoToGlobalFilters(result, newSnapshots); }, null, this, this, _isEditting, false, false, false, this, _isMaximized);
                UIUtility.SetAccessibilityName(_globalFiltersGrid, "globalFiltersPanel");
                _globalFiltersContainer = new CPViewBase(ContextId);
                _globalFiltersContainer.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
                AddSubview(_globalFiltersContainer);
                _globalFiltersContainer.AddSubview(_globalFiltersGrid);
                // The container is hidden here when the delegate turns global filters off;
                // SizeChanged shows or hides it again on every layout pass.
                if (!ShowGlobalFilters())
                {
                    _globalFiltersContainer.IsHidden = true;
                }

                _flowLayout = new FlowLayoutView(ContextId);
                _flowLayout.SetDataSource(this);
                _flowLayout.SetEditDelegate(this);
                _flowLayout.IsEditable = this._isEditting;
                // Both callbacks keep _isMaximized and MaximizedWidgetIndex in step with the flow
                // layout. The delegate is told about a plain state change only when it ends up
                // minimized, and about every index change.
                _flowLayout.MaximzedStateChanged = () => { MaximizedStateChanged(); if (!_flowLayout.IsMaximized && Delegate != null) { Delegate.MaximizedWidgetChanged(); } };
                _flowLayout.MaximizedIndexChanged = (index) => { MaximizedIndexChanged(index); if (Delegate != null) { Delegate.MaximizedWidgetChanged(); } };
                
                AddSubview(this._flowLayout);

                // The flow layout becomes a keyboard paging container; UpdateMaximizedState
                // unregisters and re-registers it around maximize.
                this._pagingRegId = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().RegisterPagingContainer(this._flowLayout);

                ApplyCurrentTheme();

                // Export copies whose wrappers already hold data, resource or error skip loading
                // and report DataReceived at once; otherwise every widget is reloaded.
                if (!IsWidgetDataLoaded())
                {
                    LoadDataFromAllWidgets(false);
                }
                else
                {
                    FireDataReceivedEvent();
                }
                TriggerSizeChanged();
            }
            else
            {
                ProgressHelper.ShowProgress(this);
            }
        }

        /// <summary>
        /// A widget counts as loaded when its wrapper has data, a resource or an error; text box
        /// widgets are skipped because they have nothing to load. An empty wrapper list counts as
        /// loaded.
        /// </summary>
        private bool IsWidgetDataLoaded()
        {
            bool result = true;

            for (int i = 0; i < _widgets.Count; i++)
            {
                WidgetWrapper wrapper = (WidgetWrapper)_widgets[i];
                if (!(wrapper.Widget.DataSpec is TextBoxDataSpec) && wrapper.Data == null && wrapper.Resource == null && wrapper.Error == null)
                {
                    result = false;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Dispatches header button actions by comparing the action string against the
        /// DashboardHeaderView constants in order; unknown actions do nothing.
        /// </summary>
        public virtual void HeaderActionInvoked(string action, CPPopupListViewCellBase cell)
        {
            if (action.Equals("linkedBack"))
            {
                // In edit mode with content, going back first tries to leave edit mode, which may
                // prompt about unsaved changes, instead of closing the link.
                if (HeaderView.IsEditing && !HeaderView.IsEmptyState)
                {
                    this.IsEditting = false;
                }
                else if (LinkingDelegate != null)
                {
                    LinkingDelegate.CloseCurrentDashboardLink();
                }
            }
            else if (action.Equals(DashboardHeaderView.UndoItemAction))
            {
                Undo();
            }
            else if (action.Equals(DashboardHeaderView.RedoItemAction))
            {
                Redo();
            }
            else if (action.Equals(DashboardHeaderView.CloseAction))
            {
                if (HeaderView.IsEditing && !HeaderView.IsEmptyState)
                {
                    this.IsEditting = false;
                }
                else
                {
                    CloseView();
                }
            }
            else if (action.Equals(DashboardHeaderView.DoneAction))
            {
                SaveDashboard();
            }
            else if (action.Equals(DashboardHeaderView.EditAction))
            {
                IsEditting = true;
            }
            else if (action.Equals(DashboardHeaderView.AddListAction) || action.Equals(DashboardHeaderView.AddListWithoutPrimaryAction))
            {
                CPList popupItems = new CPList();
                if (action.Equals(DashboardHeaderView.AddListAction))
                {
                    popupItems.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetWidgetIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Visualization), null,
                        new CancellableObjectBlock((o) => {
                            AddWidgetTriggered();
                            return true;
                        })));
                }
                popupItems.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetTextboxIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Textbox), null,
                        new CancellableObjectBlock((o) => {
                            // The text box editor opens over the root view when one exists,
                            // otherwise over this view, and the finished widget is appended
                            // through AddWidget with an undo entry.
                            CPViewBase rootView = RVUtility.RootView(ContextId) != null ? RVUtility.RootView(ContextId) : this;
                            RPEditorTextVisualization.Show(rootView, null, this.Theme, (obj) => {
                            // After the editor is closed we are supposed to update the visualization settings and display the 
                            // Visualization in the view so that we can dismiss the widget editor and show the newly added visualization to the user
                            AddWidget((Widget)obj);});
                            return true;
                        })));
                CPPopupManager.ShowList(HeaderView.GetAddButton(), HeaderView.GetAddButton(), popupItems, CPPopupPosition.Above);
            }
            else if (action.Equals(DashboardHeaderView.AddAction))
            {
                AddWidgetTriggered();
            }
            else if (action.Equals(DashboardHeaderView.SaveAsAction))
            {
                SaveAsDashboard();
            }
            else if (action.Equals(DashboardHeaderView.RefreshAction))
            {
                this.Refresh();
            }
            else if (action.Equals(DashboardHeaderView.ThemeAction))
            {
                ShowThemePicker(cell);
            }
            else if (action.Equals(DashboardHeaderView.AutoLayoutAction))
            {
                // Toggles auto layout without copying the computed sizes into the widgets; a
                // manual resize instead copies them (see NewWidthForFlowLayoutItem).
                ChangeAutoLayout(!_dashboard.UseAutoLayout, false);
            }
            else if (action.Equals(DashboardHeaderView.PasteWidgetAction))
            {
                PasteWidget();
            }
            else if (action.Equals(DashboardHeaderView.ExportImageAction))
            {
                ExportImage();
            }
            else if (action.Equals(DashboardHeaderView.ExportDashboardAction))
            {
                ExportDashboard();
            }
            else if (action.Equals(DashboardHeaderView.ExportDashboardExcelAction))
            {
                ExportDashboardData(false, EngineConstants.ExportFormatExcel);
            }
            else if (action.Equals(DashboardHeaderView.ExportDashboardPowerPointAction))
            {
                ExportDashboardData(false, EngineConstants.ExportFormatPowerPoint);
            }
            else if (action.Equals(DashboardHeaderView.ExportDashboardPDFAction))
            {
                ExportDashboardData(false, EngineConstants.ExportFormatPDF);
            }
        }

        /// <summary>
        /// While a dashboard link is open, closing returns to the linking source instead of closing
        /// the whole dashboard view.
        /// </summary>
        public virtual void CloseView()
        {
            if (LinkingDelegate != null)
            {
                LinkingDelegate.CloseCurrentDashboardLink();
            }
            else if (Delegate != null)
            {
                Delegate.CloseDashboardView();
            }
        }

        public virtual void SendRequestAccess(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard)
        {
        }

        public virtual void SwapRequestAccessToResend(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard)
        {
        }
        
        public virtual void AddWidgetExtraMenuItems(CPList items, CPUI.CPGridViewCellBase cell, IDashboardDocument dashboard)
        {
        }

        /// <summary>
        /// The analytics event is logged when the export starts, before the asynchronous screenshot
        /// finishes.
        /// </summary>
        private void ExportImage()
        {
            ExportImageWithCallback((img)=>
            {
                if (Delegate != null)
                {
                    Delegate.ViewTriggeredExportImage(this, (BitmapSource)img, this.DashboardViewModel_DashboardTitle, CurrentWidth, CurrentHeight);
                }
            });
            RVAnalyticsUtility.Instance(ContextId).LogDashboardExportedToImage();
        }

        /// <summary>
        /// Hides header tools and the selected widget's resize handle for the screenshot and puts
        /// both back in the callback. The selection index is read only when widgets exist, so an
        /// empty dashboard skips the flow layout call.
        /// </summary>
        private void ExportImageWithCallback(ObjectBlock gotImageCallback)
        {
            HeaderView.StripToolsForExport(true);
            int selIndex = (_widgets == null || _widgets.Count == 0) ? -1 : _flowLayout.GetSelectedIndex();
            if (selIndex != -1)
            {
                _flowLayout.HideResizeHandle();
            }

            this._isExporting = true;
            NativeUIUtility.Utility().TakeScreenshot(this, false, (img) =>
            {
                this._isExporting = false;
                gotImageCallback(img);
                if (selIndex != -1)
                {
                    _flowLayout.ShowResizeHandle(selIndex);
                }
                HeaderView.StripToolsForExport(false);
            });
        }

        /// <summary>
        /// Lets the delegate veto loading a widget's data. A veto reports an error, using "No
        /// description" when the delegate gives no message, marks the visualization disabled and
        /// returns false so the caller skips the request.
        /// </summary>
        private bool CheckDataLoadingForWidget(Widget widget, int index)
        {
            if (Delegate != null)
            {
                WidgetErrorState errorState = Delegate.WidgetDataRequesting(widget);
                if (errorState != null)
                {
                    WidgetDataError(index, new ReportPlusError(errorState.ErrorMessage != null ? errorState.ErrorMessage : "No description"));
                    ((WidgetWrapper)_widgets[index]).IsVisualizationDisabled = true;
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Serializes a clone of the dashboard to compressed JSON and offers it as a ".rdash" file
        /// named after the sanitized title. Both the success and the error callback are moved to
        /// the main thread before any UI is touched.
        /// </summary>
        private void ExportDashboard()
        {
            ExecutionBlock completedBlock = () =>
            {
                RVAnalyticsUtility.Instance(this.ContextId).LogExportedDashboard();
                ProgressHelper.HideProgress(this, true);
                CPPopupManager.NotifyPositiveMessage(RVUtility.RootView(this.ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportSuccess));
            };
            ExecutionBlock failedBlock = () =>
            {
                ProgressHelper.HideProgress(this, true);
                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(this.ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportFail));
            };
            ExecutionBlock cancelledBlock = () =>
            {
                ProgressHelper.HideProgress(this, true);
                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(this.ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
            };

            ProgressHelper.ShowProgress(this);
            string safeTitle = ExportUtility.GetSafeFileName(DashboardViewModel_DashboardTitle);
            NativeDashboardSerializer.SerializeCompressedJsonDashboardBytes(_dashboard.CloneToDashboardModel(), (result) =>
            {
                NativeThreadUtility.ExecuteOnMainThread(()=>{
                NativeUIUtility.Utility().SaveOrShareFile(HeaderView.GetOverflowButton(), result,
                    safeTitle, ".rdash", null,
                    completedBlock, failedBlock, cancelledBlock);
                });
                
            }, (error)=>{
                NativeThreadUtility.ExecuteOnMainThread(()=>{
                failedBlock();
                });
            });
        }

        /// <summary>
        /// Builds the Excel export object for one widget: its exportable table, its title when
        /// visible, the theme's chart colors and chart details for composite, scatter and sparkline
        /// visualizations.
        /// </summary>
        private RPExportDataObject GetExcelExportDataForWidget(WidgetWrapper widgetWrapper)
        {
            Widget w = widgetWrapper.Widget;
            RPExportDataObject exportDataObject = new RPExportDataObject(RPExportDataObjectType.Excel, w.Title, GetExportableDataTable(widgetWrapper), null, w.VisualizationSettings);
            exportDataObject.Chart = new RPExportChartObject();
            if (widgetWrapper.Widget.IsTitleVisible)
            {
                exportDataObject.Chart.Title = w.Title;
            }
            exportDataObject.Chart.SeriesColors = new CPList();
            
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(widgetWrapper.ThemeId);

            for (int i = 0; i < theme.ChartColors.Length; i++)
            {
                exportDataObject.Chart.SeriesColors.Add(theme.ChartColors[i]);
            }

            // Clone the VS if any type changes are required for export
            VisualizationSettings clonedVisualizationSettings = null;
            // When the visualization type was changed at runtime, a clone of the settings is
            // converted to the current type so the export matches the screen while the widget's
            // own settings stay untouched.
            if (widgetWrapper.WidgetType != widgetWrapper.InitialWidgetType)
            {
                clonedVisualizationSettings = (VisualizationSettings)CloneUtils.CloneObject(widgetWrapper.Widget.VisualizationSettings);
                VisualizationHelper.UpdateSettingsType(clonedVisualizationSettings, widgetWrapper.WidgetType);
            }

            exportDataObject.Chart.VisualizationSettings = (clonedVisualizationSettings != null) ? clonedVisualizationSettings : widgetWrapper.Widget.VisualizationSettings;

            if (widgetWrapper.Widget.VisualizationDataSpec is CompositeChartVisualizationDataSpec)
            {
                var dataSpec = (CompositeChartVisualizationDataSpec)widgetWrapper.Widget.VisualizationDataSpec;
                // For composite charts the export records how many fields belong to the first
                // chart.
                exportDataObject.Chart.CompositeChart1FieldsCount = dataSpec.Chart1.Count;
            }
            else if (widgetWrapper.Widget.VisualizationDataSpec is ScatterVisualizationDataSpec)
            {
                var dataSpec = (ScatterVisualizationDataSpec)widgetWrapper.Widget.VisualizationDataSpec;
                // Scatter charts take their axis titles from the first X and first Y column.
                exportDataObject.Chart.XAxisTitle = ((BaseColumnSpec)dataSpec.XAxis[0]).DisplayCaption;
                exportDataObject.Chart.YAxisTitle = ((BaseColumnSpec)dataSpec.YAxis[0]).DisplayCaption;
            }
            else if (widgetWrapper.Widget.VisualizationDataSpec is SparklineVisualizationDataSpec)
            {
                // Sparkline type is set on the data spec but the settings have the details for it
                SparklineVisualizationSettings settings = (SparklineVisualizationSettings)widgetWrapper.Widget.VisualizationSettings;
                // Sparkline labels come from the virtual table's last column (the notice) and,
                // when the difference is shown, the second-to-last column.
                var data = widgetWrapper.Data != null ? widgetWrapper.Data.Table : null;
                if (data != null && data is SparklinesVirtualTable)
                {
                    exportDataObject.Chart.SparklineNoticeText = data.GetColumn(data.ColumnCount - 1).Label;
                    if (settings.ShowDifference)
                    {
                        exportDataObject.Chart.SparklineDifferenceLabel = data.GetColumn(data.ColumnCount - 2).Label;
                    }
                    exportDataObject.Chart.SparklineGreenColor = VisualizationHelper.ResolveBandColor(DashboardBandColorType.Good,theme);
                    exportDataObject.Chart.SparklineRedColor = VisualizationHelper.ResolveBandColor(DashboardBandColorType.Bad,theme);
                    exportDataObject.Chart.SparklineColor = theme.NeutralColor;
                }
            }
            return exportDataObject;
        }

        /// <summary>
        /// Exports the maximized widget to Excel. A paged widget is cloned with paging off and
        /// reloaded so the file holds every row rather than the current page, while the on-screen
        /// paging stays as it was.
        /// </summary>
        public void ExportMaximizedWidgetToExcel()
        {
            ExecutionBlock closeBlock = () =>
            {
                ProgressHelper.HideProgress(this, true);
            };
            ExecutionBlock cancelledBlock = () =>
            {
                closeBlock();
                if (RVUtility.RootView(this.ContextId) != null)
                {
                    CPPopupManager.NotifyErrorMessage(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
                }
            };

            // Both early returns happen before any progress is shown, so nothing has to be hidden.
            Widget w = GetMaximizedWidget();
            if (w == null)
            {
                return;
            }
            WidgetView widgetView = GetWidgetView(w);
            if (widgetView == null)
            {
                return;
            }

            WidgetWrapper widgetWrapper = widgetView.WidgetWrapper;
            ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), null, true, true);

            CPList widgetData = new CPList();

            if (!widgetWrapper.PagingEnabled)
            {
                widgetData.Add(GetExcelExportDataForWidget(widgetWrapper));
                RPExportDashboardObject exportObject = new RPExportDashboardObject(EngineConstants.ExportFormatExcel, w.Title, w.Description, widgetData, widgetWrapper._dashboard.GlobalFilters, GetTimeZoneForExport());
                exportObject.UserLanguage = NativeDataLayerUtility.GetUserLanguage();
                exportObject.IncludeVisualizationExcel = RPExportDashboardObjectBase.INCLUDEVISUALIZATION_INCLUDE;
                ExportUtility.ExportDashboardData(this, exportObject, closeBlock, cancelledBlock);
            }
            else
            {
                ExecutionBlock dataRetrievedSuccessBlock = () =>
                {
                    ConvertAndCompleteExportExcel(widgetData, true, closeBlock, cancelledBlock);
                };

                // A load failure only shows the error; the progress shown above is left for the
                // user to dismiss.
                DataLayerErrorBlock errorBlock = (error) =>
                {
                    HandleDataUpdateError(error);
                };

                WidgetWrapper clonedWrapper = widgetWrapper.Clone();
                clonedWrapper.WidgetDelegate = widgetWrapper.WidgetDelegate;
                clonedWrapper.PagingEnabled = false;
                widgetData.Add(clonedWrapper);
                clonedWrapper.LoadDataFromDataLayer(false, dataRetrievedSuccessBlock, errorBlock);
            }
        }

        /// <summary>
        /// Entry point for dashboard data exports. When a widget has an error and the user has not
        /// agreed yet, it asks and, on "export anyway", calls itself again with continueWithErrors
        /// true. For Excel only widgets that support Excel export are checked.
        /// </summary>
        private void ExportDashboardData(bool continueWithErrors, string exportFormat)
        {
            if (_widgets.Count == 0)
            {
                return;
            }

            ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), null, true, true);
            bool exportToExcel = exportFormat.Equals(EngineConstants.ExportFormatExcel);
            if (!continueWithErrors && IsWidgetWithError(exportToExcel))
            {
                //show popup asking user if wants to continue exporting
                ProgressHelper.HideProgress(this, true);
                CPPopupManager.Ask(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueExport),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueExportMessage),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CancelExport),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportAnyway),
                    CurrentTheme.AccentColor.Native, null,
                    (o) => { }, (o) => { ExportDashboardData(true, exportFormat); });
            }
            else if (exportToExcel)
            {
                ExportToExcel();
            }
            else
            {
                ExportToFormat(exportFormat);
            }
        }

        /// <summary>
        /// Collects Excel export data for every widget that supports it. Widgets with paging are
        /// cloned with paging off and reloaded in full; when all reloads finish,
        /// ConvertAndCompleteExportExcel replaces the clones in the list by export objects, keeping
        /// widget order.
        /// </summary>
        private void ExportToExcel()
        {
            // If some widget has not finished loading, the export is deferred and restarted by the
            // data callbacks once all widgets have loaded.
            if (WaitForLoadingData(EngineConstants.ExportFormatExcel))
            {
                return;
            }

            CPList data = new CPList();
            bool hasUnretrievedDataForWidgets = false;
            // Counts clones still loading; for example two paged widgets give 2, each success
            // lowers it, and the export completes at 0. A failed load does not lower it, so that
            // export stops after the error is shown.
            int pendingWidgetLoads = 0;
            for (int i = 0; i < _widgets.Count; i++)
            {
                WidgetWrapper widgetWrapper = (WidgetWrapper)_widgets[i];
                if (WidgetSupportsExportToExcel(widgetWrapper))
                {
                    if (!widgetWrapper.PagingEnabled)
                    {
                        data.Add(GetExcelExportDataForWidget(widgetWrapper));
                    }
                    else
                    {
                        WidgetWrapper clonedWrapper = widgetWrapper.Clone();
                        clonedWrapper.WidgetDelegate = widgetWrapper.WidgetDelegate;
                        clonedWrapper.PagingEnabled = false;
                        data.Add(clonedWrapper);
                        hasUnretrievedDataForWidgets = true;
                        pendingWidgetLoads++;
                    }
                }
            }
            // Only text boxes and resource widgets leave the list empty, which shows a "no data"
            // alert instead of exporting.
            if (data.Count == 0)
            {
                ProgressHelper.HideProgress(this, true);
                CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataForExport),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataForExportMessage),
                    null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
            }
            else
            {
                if (hasUnretrievedDataForWidgets)
                {
                    ExecutionBlock dataRetrievedSuccessBlock = () =>
                    {
                        pendingWidgetLoads--;
                        if (pendingWidgetLoads == 0)
                        {
                            ConvertAndCompleteExportExcel(data, false, null, null);
                        }
                    };

                    DataLayerErrorBlock errorBlock = (error) =>
                    {
                        ProgressHelper.HideProgress(this, true);
                        HandleDataUpdateError(error);
                    };

                    for (int i = 0; i < data.Count; i++)
                    {
                        object elem = data[i];
                        if (elem is WidgetWrapper)
                        {
                            ((WidgetWrapper)elem).LoadDataFromDataLayer(false, dataRetrievedSuccessBlock, errorBlock);
                        }
                    }
                }
                else
                {
                    CompleteExportExcel(data);
                }
            }
        }

        /// <summary>
        /// Builds the dashboard export object from the collected data and gives it to the delegate,
        /// which produces the file; the view itself writes nothing.
        /// </summary>
        private void CompleteExportExcel(CPList data)
        {
            this._waitingDataForExportFormat = null;
            ExecutionBlock cancelledBlock = () =>
            {
                ProgressHelper.HideProgress(this, true);
                _waitingDataForExportFormat = null;
                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(this.ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportCancel));
            };
            ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), () =>
            {
                ProgressHelper.HideProgress(this, true);
                cancelledBlock();
            }, false, true);

            ProgressHelper.HideProgress(this, true);
            string exportFormat = EngineConstants.ExportFormatExcel;
            RPExportDashboardObject exportObject = new RPExportDashboardObject(exportFormat, DashboardViewModel_DashboardTitle, DashboardViewModel_DashboardDescription, data, _dashboard.GlobalFilters, GetTimeZoneForExport());
            exportObject.UserLanguage = NativeDataLayerUtility.GetUserLanguage();

            if (Delegate != null)
            {
                Delegate.ViewTriggeredExportDashboardData(this, exportObject);
            }

            RVAnalyticsUtility.Instance(ContextId).LogExportedFormat(exportFormat);
        }

        /// <summary>
        /// Replaces each loaded WidgetWrapper in the list by its export object in place, so
        /// positions are kept. For the maximized case the single widget's title, description and
        /// filters describe the file and the export utility runs directly.
        /// </summary>
        private void ConvertAndCompleteExportExcel(CPList data, bool isMaximizedVisualization, ExecutionBlock closeBlock, ExecutionBlock cancelledBlock)
        {

            WidgetWrapper wrapper = isMaximizedVisualization ? (WidgetWrapper)data[0] : null;
            for (int i = 0; i < data.Count; i++)
            {
                object elem = data[i];
                if (elem is WidgetWrapper)
                {
                    WidgetWrapper widgetWrapper = (WidgetWrapper)elem;
                    data[i] = GetExcelExportDataForWidget(widgetWrapper);
                }
            }
            if (isMaximizedVisualization)
            {
                RPExportDashboardObject exportObject = new RPExportDashboardObject(EngineConstants.ExportFormatExcel, wrapper.Widget.Title, wrapper.Widget.Description, data, wrapper._dashboard.GlobalFilters, GetTimeZoneForExport());
                exportObject.IncludeVisualizationExcel = RPExportDashboardObjectBase.INCLUDEVISUALIZATION_INCLUDE;
                ExportUtility.ExportDashboardData(this, exportObject, closeBlock, cancelledBlock);
            }
            else
            {
                CompleteExportExcel(data);
            }
        }

        /// <summary>
        /// Errors without a message are dropped silently.
        /// </summary>
        private void HandleDataUpdateError(ReportPlusError error)
        {
            if (error != null && error.ErrorMessage != null)
            {
                CPPopupManager.NotifyErrorMessage(RVUtility.RootView(this.ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), error.ErrorMessage);
            }
        }

        /// <summary>
        /// Export driven from outside the header: no progress is shown and the delegate is not
        /// called, and the caller chooses whether full-dashboard captures are included.
        /// </summary>
        public void InternalExportToFormat(string exportFormat, bool internalExportToFormat)
        {
            ExportToFormatForSDK(exportFormat, true, internalExportToFormat);
        }

        /// <summary>
        /// Uses the server-based export only when client-side export is enabled and the SDK is not
        /// embedded; every other case uses the capture-based SDK flow.
        /// </summary>
        private void ExportToFormat(string exportFormat)
        {
            if (SdkUtility.ClientSideExportDashboardEnabled())
            {
                if (SdkUtility.IsEmbedded())
                {
                    ExportToFormatForSDK(exportFormat);
                }
                else
                {
                    ExportToFormatForServer(exportFormat);
                }
            }
            else
            {
                ExportToFormatForSDK(exportFormat);
            }
        }

        /// <summary>
        /// Returns true and shows a cancellable "fetching data" progress when any widget is still
        /// loading; the format is remembered so the data callbacks can restart the export once all
        /// widgets have loaded.
        /// </summary>
        private bool WaitForLoadingData(string exportFormat)
        {
            if (!IsWidgetDataLoaded())
            {
                _waitingDataForExportFormat = exportFormat;
                ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FetchingData), () =>
                {
                    ProgressHelper.HideProgress(this, true);
                    _waitingDataForExportFormat = null;
                }, true, true);
                return true;
            }
            return false;
        }

        /// <summary>
        /// /reveal api/ changes - will request an thumbnail and data snapshots from mu server and will never build images and no DataTable Objects
        /// </summary>
        /// <param name="exportFormat">Export format.</param>
        private void ExportToFormatForServer(string exportFormat)
        {
            CPList fullDashboardCaptures = new CPList();
            CPList widgetsData = ExportUtility.CreateListFilledWithNulls(_widgets.Count);
            CPList widgetTitles = new CPList();

            ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), null, true, true);

            // The exporting progress is shown before this check; when data is still loading, the
            // fetching-data progress replaces it.
            if (WaitForLoadingData(exportFormat))
            {
                return;
            }
            _waitingDataForExportFormat = null;

            // The POST body is the dashboard with each widget's data embedded; a failed request is
            // logged and only the progress is hidden.
            CreateEmbeddedDataDashboard((serializedDashboard) =>
            {
                string serializedData = (string)serializedDashboard;
                HttpRequestBuilder.Create().
                SetURL(InfragisticsAPIRequestBase.BaseInfragisticsAPIURL + "tools/exportDashboard").
                SetHttpMethod(SessionHTTPMethod.POST).
                SetContentType("text/plain").
                SetAccept("*/*").
                SetBody(serializedData).
                SetSuccessHandler((o) =>
                {
                    ProcessExportDashboardResponse(exportFormat, o, fullDashboardCaptures, widgetsData, widgetTitles);
                }).
                SetErrorHandler((CloudError e) =>
                {
                    LoggerFactory.Instance.GetLogger().Error("Call to exportdashboard failed with error: {}", e);
                    ProgressHelper.HideProgress(this, true);
                }).
                BuildAndExecute();
            });
        }

        /// <summary>
        /// Reads the base64 images from the response. Images beyond one per widget come first and
        /// are full-dashboard captures; for example 5 images and 3 widgets give 2 full captures,
        /// and image 2 + i belongs to widget i.
        /// </summary>
        private void ProcessExportDashboardResponse(string exportFormat, object o, CPList fullDashboardCaptures, CPList widgetsData, CPList widgetTitles)
        {
            Dictionary<string, object> responseJson = (Dictionary<string, object>)CPUI.NativeJSONUtility.Deserialize(((CPJSONObject)o).ConvertToString());
            List<string> base64Images = JsonUtility.LoadStringList(responseJson, "images");
            int fullDashboardImagesCount = base64Images.Count - _widgets.Count;

            for (int i = 0; i < fullDashboardImagesCount; i++)
            {
                fullDashboardCaptures.Add(NativeUIUtility.Utility().CreateImageElementFromBase64(base64Images[i]));
            }

            for (int i = 0; i < _widgets.Count; i++)
            {
                CPUI.CPViewBase container = new CPUI.CPViewBase(ContextId);
                AddSubview(container);
                // A one-widget export copy is built only to read its wrapper's title, type and
                // table; the image itself comes from the server response.
                DashboardView singleWidgetDashboard = CreateDashboardViewForExport(container, i, false);
                WidgetWrapper widgetWrapper = (WidgetWrapper)singleWidgetDashboard._widgets[0];
                ExportUtility.AddTitle(widgetTitles, widgetWrapper.Widget.Title, false, false);
                BitmapSource widgetExportImage = (BitmapSource)NativeUIUtility.Utility().CreateImageElementFromBase64(base64Images[i + fullDashboardImagesCount]);
                RPExportDataObjectType type = (widgetWrapper.WidgetType == VisualizationType.Grid || widgetWrapper.WidgetType == VisualizationType.Pivot) ?
                    RPExportDataObjectType.Excel : RPExportDataObjectType.Image;
                IDataTable tab = type == RPExportDataObjectType.Excel ? GetExportableDataTable(widgetWrapper) : null;
                widgetsData[i] = new RPExportDataObject(type, (string)widgetTitles[i], tab, NativeImageUtility.ConvertImageToBitmap(widgetExportImage), widgetWrapper.Widget.VisualizationSettings);
                RemoveSubview(container);
            }
            FinishSlidesExport(widgetsData, fullDashboardCaptures, exportFormat, false);
        }

        /// <summary>
        /// Use the old exportDashboard flow based on native code / core/ and creating DataTable with widget spec
        /// </summary>
        /// <param name="exportFormat">Export format.</param>
        private void ExportToFormatForSDK(string exportFormat)
        {
            ExportToFormatForSDK(exportFormat, false , true);
        }

        /// <summary>
        /// Capture-based export: optional scrolled full-dashboard captures, then one capture per
        /// widget, all run one after another through ExecuteBlock before FinishSlidesExport.
        /// </summary>
        private void ExportToFormatForSDK(string exportFormat, bool isInternalExport, bool includeFullDashboardView)
        {
            // Same waiting logic as WaitForLoadingData, repeated inline.
            if (!IsWidgetDataLoaded())
            {
                _waitingDataForExportFormat = exportFormat;
                ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FetchingData), () =>
                {
                    ProgressHelper.HideProgress(this, true);
                    _waitingDataForExportFormat = null;
                }, true, true);
                return;
            }

            _waitingDataForExportFormat = null;
            if (!isInternalExport)
            {
                ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), null, true, true);
            }

            CPList widgetsData = ExportUtility.CreateListFilledWithNulls(_widgets.Count);
            CPList widgetTitles = new CPList();
            CPList fullDashboardCaptures = new CPList();
            CPList exportDashboardChain = new CPList();

            if(includeFullDashboardView){
                CPUI.CPViewBase containerPV = new CPUI.CPViewBase(ContextId);
                DashboardView fullDashboardViewPV = CreateDashboardViewForExport(containerPV, -1, isInternalExport);
                // The full-dashboard copy built here is only measured for its content height and
                // is not added to this view; each capture task builds its own copy.
                int contentHeight = (int)fullDashboardViewPV._flowLayout.GetContentHeight();
                double currentScroll = 0;
                double staticHeight = NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_HEIGHT);
                // Plans capture offsets one screen apart, with the last one pulled back so it ends
                // at the content bottom. With content 2500 and screen 1000 the offsets are 0, 1000
                // and 1500; content shorter than one screen gives a single capture at 0.
                do
                {
                    exportDashboardChain.Add(CreateFullDashboardViewWScrollTask(currentScroll, exportFormat, fullDashboardCaptures, isInternalExport));
                    currentScroll += staticHeight;
                    if (currentScroll < contentHeight && currentScroll + staticHeight > contentHeight)
                    {
                        currentScroll = contentHeight - staticHeight;
                    }
                } while (currentScroll < contentHeight);
            }

            for (int i = 0; i < _widgets.Count; i++)
            {
                exportDashboardChain.Add(CreateExportSingleWidgetTask(i, widgetsData, widgetTitles, isInternalExport));
            }

            // The widget tasks run after the full-dashboard captures; FinishSlidesExport sees the
            // lists only when the whole chain has called back.
            ExecuteBlock(exportDashboardChain, 0, () =>
            {
                FinishSlidesExport(widgetsData, fullDashboardCaptures, exportFormat, isInternalExport);
            });

        }

        /// <summary>
        /// Clones the dashboard, replaces each widget's data spec with the data already loaded in
        /// the matching wrapper, then serializes the clone. The clone's widget i is paired with
        /// _widgets[i], so both lists must be in the same order.
        /// </summary>
        private void CreateEmbeddedDataDashboard(StringBlock onFinishedCallback)
        {
            IDashboardDocument embeddedDataDashboard = _dashboard.CloneDashboard();
            CPList tasks = new CPList();
            for (int i = 0; i < embeddedDataDashboard.Widgets.Count; i++) {
                tasks.Add(CreateEmbeddedDataSpecForWidget(embeddedDataDashboard, i));
            }
            ExecuteBlock(tasks, 0, () => { onFinishedCallback(embeddedDataDashboard.SerializeToString()); });
        }

        private CallbackBlock CreateEmbeddedDataSpecForWidget(IDashboardDocument embeddedDataDashboard, int index)
        {
            return ((callback) =>
            {
                WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
                Widget widget = (Widget)embeddedDataDashboard.Widgets[index];
                // A widget with an error exports the error message in place of data; text boxes
                // keep their spec.
                if (wrapper.Error != null)
                {
                    widget.DataSpec = EmbeddedDataSpec.FromError(wrapper.Error.ErrorMessage, widget);
                    callback();
                }
                else if (widget.DataSpec is TextBoxDataSpec)
                {
                    callback();
                }
                else if (widget.DataSpec is ResourceDataSpec || widget.VisualizationDataSpec is AssetVisualizationDataSpec || widget.VisualizationSettings is AssetVisualizationSettings)
                {
                    // Image resources are embedded as base64 together with the resource's JSON
                    // description; other resources keep the original data spec.
                    if (wrapper.Resource.IsImage())
                    {
                        string base64 = NativeImageUtility.Base64EncodeByteArray(wrapper.Resource.Stream);
                        widget.DataSpec = EmbeddedDataSpec.FromResource(base64, wrapper.Resource.ToJson(), widget);
                        callback();
                    }
                    else
                    {
                        callback();
                    }
                }
                else
                {
                    widget.DataSpec = EmbeddedDataSpec.FromData(wrapper.Data, widget);
                    callback();
                }
            });
        }

        /// <summary>
        /// The title is added while the chain is being built, in widget order, and the task reads
        /// widgetTitles[i], so it relies on AddTitle having added one entry per widget before the
        /// tasks run.
        /// </summary>
        private CallbackBlock CreateExportSingleWidgetTask(int i, CPList widgetsData, CPList widgetTitles, bool isInternalExport)
        {
            ExportUtility.AddTitle(widgetTitles, ((WidgetWrapper)_widgets[i]).Widget.Title, false, false);

            return ((callback) =>
             {
                 CreateExportDataObject(i, (string)widgetTitles[i], isInternalExport, (exportDataObject) =>
                 {
                     widgetsData[i] = exportDataObject;
                     callback();
                 });

             });
        }

        /// <summary>
        /// Builds a hidden one-widget copy in a temporary container, waits until it is ready,
        /// captures it and removes the container. Grid and pivot widgets export as Excel-type
        /// objects that also carry their table; the rest export as images.
        /// </summary>
        private void CreateExportDataObject(int i, string widgetTitle, bool isInternalExport, Action<RPExportDataObject> callback)
        {
            CPViewBase container = new CPViewBase(ContextId);
            AddSubview(container);
            DashboardView singleWidgetDashboard = CreateDashboardViewForExport(container, i, isInternalExport);

            WidgetWrapper widgetWrapper = (WidgetWrapper)singleWidgetDashboard._widgets[0];

            // Runs after the current main-thread work, when the copy has been added and measured.
            _timerSupport.RunLaterOnMainThread(0, () =>
            {
                Widget widget = widgetWrapper.Widget;
                singleWidgetDashboard._flowLayout.GetFlowLayoutItem(widget.Id);
                singleWidgetDashboard.CaptureWhenReady(isInternalExport, (capture) =>
                {
                    ((CPUI.CPViewBase)container.GetParent()).RemoveSubview(container);
                    RPExportDataObjectType type = (widgetWrapper.WidgetType == VisualizationType.Grid || widgetWrapper.WidgetType == VisualizationType.Pivot) ?
                        RPExportDataObjectType.Excel : RPExportDataObjectType.Image;
                    IDataTable tab = type == RPExportDataObjectType.Excel ? GetExportableDataTable(widgetWrapper) : null;
                    RPExportDataObject exportDataObject = new RPExportDataObject(type, widgetTitle, tab, NativeImageUtility.ConvertImageToBitmap(capture), widget.VisualizationSettings, false);
                    callback(exportDataObject);
                });
            });
        }

        /// <summary>
        /// Each task builds its own full-dashboard copy, scrolls it to the planned offset, captures
        /// it and removes it again, adding the image to the shared capture list in chain order.
        /// </summary>
        private CallbackBlock CreateFullDashboardViewWScrollTask(double currentScroll, string exportFormat, CPList fullDashboardCaptures, bool isInternalExport)
        {
            return ((callback) =>
            {
                CPUI.CPViewBase container = new CPUI.CPViewBase(ContextId);
                AddSubview(container);
                DashboardView fullDashboardViewWScroll = CreateDashboardViewForExport(container, -1, isInternalExport);

                if (currentScroll > 0)
                {
                    fullDashboardViewWScroll._flowLayout.ScrollTo(0, currentScroll);
                }

                _timerSupport.RunLaterOnMainThread(0, () =>
                {
                fullDashboardViewWScroll.CaptureWhenReady(isInternalExport, (capture) =>
                {
                    ((CPUI.CPViewBase)container.GetParent()).RemoveSubview(container);
                    fullDashboardCaptures.Add(capture);
                    callback();
                });
                });
            });
        }

        /// <summary>
        /// Runs the callback blocks one after another: each block receives a continuation that
        /// starts the next, and finishCallback runs after the last one. An empty list finishes at
        /// once; a block that never calls its continuation stops the chain.
        /// </summary>
        private static void ExecuteBlock(CPList blocksList, int i, ExecutionBlock finishCallback)
        {
            if (i < blocksList.Count)
            {
                ((CallbackBlock)blocksList[i])(() => ExecuteBlock(blocksList, i + 1, finishCallback));
            }
            else
            {
                finishCallback();
            }
        }

        /// <summary>
        /// Wraps each full-dashboard capture as an image object, numbering titles like "Title (1)"
        /// and "Title (2)" only when there is more than one capture, and builds the export object.
        /// For internal exports it neither hides progress nor calls the delegate, but still logs
        /// analytics.
        /// </summary>
        private void FinishSlidesExport(CPList widgetsData, CPList fullDashboardCaptures, string exportFormat, bool isInternalExport)
        {
            string sameWithDashString = _dashboard.CreatedByName;

            string exportedWith = RVUtility.RevealBiIO;
            string userLanguage = NativeDataLayerUtility.GetUserLanguage();

            CPList fullDashExportDataDObjects = new CPList();
            int fullDashboardScreenCaptures = fullDashboardCaptures.Count;
            for (int i = 0; i < fullDashboardScreenCaptures; i++)
            {
                fullDashExportDataDObjects.Add(new RPExportDataObject(RPExportDataObjectType.Image, DashboardViewModel_DashboardTitle + (fullDashboardScreenCaptures > 1 ? " (" + (i + 1) + ")" : ""), null,
                 NativeImageUtility.ConvertImageToBitmap(fullDashboardCaptures[i])));
            }

            RPExportDashboardObject exportObject = new RPExportDashboardObject(exportFormat,
                DashboardViewModel_DashboardTitle, DashboardViewModel_DashboardDescription, widgetsData, _dashboard.GlobalFilters,
                fullDashExportDataDObjects, exportedWith, sameWithDashString, userLanguage, GetTimeZoneForExport());
            if (!isInternalExport)
            {
                ProgressHelper.HideProgress(this, true);
            }

            if (!isInternalExport && Delegate != null)
            {
                Delegate.ViewTriggeredExportDashboardData(this, exportObject);
            }
            RVAnalyticsUtility.Instance(ContextId).LogExportedFormat(exportFormat);
        }

        /// <summary>
        /// Text boxes, resource data specs and wrappers holding a loaded resource are excluded from
        /// Excel export.
        /// </summary>
        private static bool WidgetSupportsExportToExcel(WidgetWrapper widgetWrapper)
        {
            Widget w = widgetWrapper.Widget;
            if (w.DataSpec is TextBoxDataSpec || w.DataSpec is ResourceDataSpec || widgetWrapper.Resource != null)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// For non-Excel formats every widget's error counts; for Excel only widgets that support
        /// Excel export.
        /// </summary>
        private bool IsWidgetWithError(bool exportToExcel)
        {
            for (int i = 0; i < _widgets.Count; i++)
            {
                WidgetWrapper w = (WidgetWrapper)_widgets[i];
                if (!exportToExcel || WidgetSupportsExportToExcel(w))
                {
                    if (w.Error != null)
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Returns a special error table for failed widgets, null when no data is loaded, otherwise
        /// the loaded table with hidden grid columns removed.
        /// </summary>
        private static IDataTable GetExportableDataTable(WidgetWrapper widgetWrapper)
        {
            if (widgetWrapper.Error != null)
            {
                return ExportUtility.CreateErrorDataTable();
            }

            if (widgetWrapper.Data == null)
            {
                return null;
            }

            // Sparkline are currently not supported for export to excel
            IDataTable datatable = widgetWrapper.Data.Table;
            // For sparklines the underlying table is exported instead of the virtual one.
            if (datatable is SparklinesVirtualTable)
            {
                datatable = ((SparklinesVirtualTable)datatable).GetUnderlyingDataTable();
            }

            if (widgetWrapper.Widget.VisualizationDataSpec is GridVisualizationDataSpec)
            {
                GridVisualizationDataSpec gridDataSpec = (GridVisualizationDataSpec)widgetWrapper.Widget.VisualizationDataSpec;
                if (gridDataSpec.HasHiddenColumns)
                {
                    datatable = gridDataSpec.RemoveTableHiddenColumns(datatable);
                }
            }
            
            return datatable;
        }

        /// <summary>
        /// Builds a non-editing copy of this view sized to the capture width and height, with a
        /// delegate wrapper for export. An index of -1 copies all widgets; another index builds a
        /// cloned dashboard with only that widget and marks it maximized.
        /// </summary>
        private DashboardView CreateDashboardViewForExport(CPUI.CPViewBase container, int widgetIndex, bool isInternalExport)
        {
            container.SizeChanged(NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_WIDTH),
                    NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_HEIGHT));

            DashboardView dView = new DashboardView(ContextId);
            dView._isDashboardViewForExport = true;
            dView._supportsFlowLayoutAnimations = false;
            dView.Delegate = new DashboardExportDelegate(Delegate);
            // The JSON round trip gives the copy its own parameters, so turning off edit mode and
            // the shared access check below leaves this view's parameters unchanged.
            DashboardViewParameters dashParams = _dashParams != null ? DashboardViewParameters.FromJson(_dashParams.ToJson()) : null;

            if (dashParams == null)
            {
                dashParams = new DashboardViewParameters();
                dashParams.GlobalFiltersSelectedItems = new Dictionary<string, object>();
                dashParams.GlobalDateFiltersRanges = new Dictionary<string, object>();
                dashParams.GlobalFilters = new Dictionary<string, object>();
            }

            dashParams.InvokeCheckSharedAccess = false;
            dashParams.IsEditting = false;

            if (widgetIndex < 0)
            {
                CPList widgetList = new CPList();
                for (int i = 0; i < _widgets.Count; i++)
                {
                    WidgetWrapper clonedWrapper = ((WidgetWrapper)_widgets[i]).CopyForExport(_dashboard, (Widget)_dashboard.Widgets[i]);
                    clonedWrapper.PagingEnabled = false;
                    widgetList.Add(clonedWrapper);
                }
                // The wrapper list is filled before SetDashboard so SetDashboardAndWidgets keeps
                // these copies and their loaded data; paging is turned off so whole tables are
                // captured.
                dView._widgets = widgetList;
                dView.SetDashboard(_dashboard);
            }
            else
            {
                IDashboardDocument dashboardForExport = _dashboard.CloneDashboard();
                CPList widgetList = new CPList();
                Widget w = (Widget)dashboardForExport.Widgets[widgetIndex];
                widgetList.Add(w);
                dashboardForExport.Widgets = widgetList;
                CPList wrapperList = new CPList();
                WidgetWrapper clonedWrapper = ((WidgetWrapper)_widgets[widgetIndex]).CopyForExport(dashboardForExport, w);
                clonedWrapper.PagingEnabled = false;
                wrapperList.Add(clonedWrapper);
                dView._widgets = wrapperList;
                dView.SetDashboard(dashboardForExport);
                dashParams.MaximizedWidgetId = w.Id;
            }
            dView.SetDashboardParamaters(dashParams);

            dView.ApplyParamsOnView(dashParams);

            // Once the copy's widget views exist, wrappers that hold a resource or an error but no
            // data push that state into their views, since no load callback will arrive for them.
            _timerSupport.RunLaterOnMainThread(0, () =>
            {
                for (int i = 0; i < dView._widgets.Count; i++)
                {
                    WidgetWrapper clonedWrapper = (WidgetWrapper)dView._widgets[i];
                    WidgetView widgetView = dView.GetWidgetView(((WidgetWrapper)dView._widgets[i]).Widget);
                    if (widgetView != null && clonedWrapper.Data == null)
                    {
                        if (clonedWrapper.Resource != null)
                        {
                            widgetView.ResourceReceived();
                        }
                        else if (clonedWrapper.Error != null)
                        {
                            widgetView.ErrorReceived(clonedWrapper.Error);
                        }
                    }
                }
            });

            container.AddSubview(dView);
            double screenWidth = NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_WIDTH);
            // A normal export places the copy one capture width to the left of the container,
            // outside the visible area; an internal export places it at x = 0.
            container.MeasureView(dView, 0, isInternalExport ? 0 : -screenWidth,
                        screenWidth,
                        NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_HEIGHT));

            return dView;
        }

        protected virtual void CheckSharedAccess()
        {
        }

        /// <summary>
        /// Switches auto layout and records an undo entry. When turning it off with
        /// copyAutoSizesToWidgets, each widget is cloned with the spans auto layout was showing;
        /// for 3 widgets that is 30 by 30, 30 by 30 and 60 by 30 blocks.
        /// </summary>
        private void ChangeAutoLayout(bool useAutoLayout, bool copyAutoSizesToWidgets)
        {
            if (useAutoLayout != _dashboard.UseAutoLayout)
            {
                bool oldAutoLayoutValue = _dashboard.UseAutoLayout;
                bool newAutoLayoutValue = useAutoLayout;
                CPList oldWidgets = _dashboard.Widgets;
                CPList newWidgets = new CPList();
                _dashboard.UseAutoLayout = newAutoLayoutValue;

                if (!useAutoLayout && copyAutoSizesToWidgets)
                {
                    for (int i = 0; i < _widgets.Count; i++)
                    {
                        Widget w = (Widget)((WidgetWrapper)_widgets[i]).Widget.Clone();
                        w.ColumnSpan = DashboardView.GetAutoLayoutColSpan(i, _widgets.Count);
                        w.RowSpan = DashboardView.GetAutoLayoutRowSpan(i, _widgets.Count);
                        newWidgets.Add(w);
                    }
                    _dashboard.Widgets = newWidgets;
                    // The wrappers are pointed at the new clones so both lists again hold the same
                    // widget objects.
                    UpdateWrapperWidgets();
                }

                _flowLayout.Reset(true);

                // Undo and redo swap both the flag and, when sizes were copied, the whole widget
                // list, then reset the layout.
                AddUndoRedoChange(() =>
                {
                    _dashboard.UseAutoLayout = oldAutoLayoutValue;
                    if (copyAutoSizesToWidgets)
                    {
                        _dashboard.Widgets = oldWidgets;
                        UpdateWrapperWidgets();
                    }
                    _flowLayout.Reset(true);
                }, () =>
                {
                    _dashboard.UseAutoLayout = newAutoLayoutValue;
                    if (copyAutoSizesToWidgets)
                    {
                        _dashboard.Widgets = newWidgets;
                        UpdateWrapperWidgets();
                    }
                    _flowLayout.Reset(true);
                });
            }
        }

        /// <summary>
        /// Only undo and redo are answered here; every other action reports false.
        /// </summary>
        public virtual bool HeaderActionCanBeInvoked(string action)
        {
            if (action.Equals(DashboardHeaderView.UndoItemAction))
            {
                return _undoRedo.CanUndo;
            }
            else if (action.Equals(DashboardHeaderView.RedoItemAction))
            {
                return _undoRedo.CanRedo;
            }
            return false;
        }

        public void HeaderTitleChanged(string title, string description)
        {
            DashboardViewModel_DashboardTitleChanged(title, description);
        }

        public virtual void HeaderCertificationChanged(string certification)
        {
        }

        /// <summary>
        /// Releases the flow layout, the paging registration, pending timers and the
        /// selected-widget registration. The dashboard is marked closing only when this view is not
        /// showing a linked dashboard.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            HeaderView.Unload();
            if (this._flowLayout != null)
            {
                this._flowLayout.Unload();
            }
            CPFocusManager fm = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();
            if (fm != null)
            {
                fm.UnregisterPagingContainer(this._pagingRegId);
            }
            if (this.LinkingDelegate == null)
            {
                this.CloseCurrentDashboard();
            }
            _timerSupport.Unload();
            RPSelectedWidgetViewManager.UnregisterDashboard(_widgetViewManagerId);
        }

        public void CloseCurrentDashboard()
        {
            _isClosing = true;
        }

        /// <summary>
        /// Replaces each filter from its snapshot, sends clones of the filters to the delegate and
        /// reloads the affected widgets. allCrossFilter stays true only when there is at least one
        /// snapshot and every filter is a cross filter; then the source widgets update their
        /// selection and the reload uses highlighted filtering.
        /// </summary>
        private void ApplyUndoRedoToGlobalFilters(CPList result, CPList snapshots)
        {
            CPList clonedFilters = new CPList();
            int count = snapshots.Count;
            bool allCrossFilter = count > 0;
            for (int i = 0; i < count; i++)
            {
                FilterInfoSnapshot snapshot = (FilterInfoSnapshot)snapshots[i];
                GlobalFilter filter = (GlobalFilter)snapshot.GetFilter();
                allCrossFilter = allCrossFilter && filter.IsCrossFilter;
                FiltersUtility.Utility(ContextId).ReplaceGlobalFilter(_dashboard.GlobalFilters, filter);
                clonedFilters.Add(((IDashboardModelObject)filter).Clone());
                _globalFiltersGrid.OnApplyFilter(snapshot);
            }
            if (Delegate != null)
            {
                Delegate.DashboardFiltersUpdated(clonedFilters);
            }

            if (allCrossFilter)
            {
                CrossFilterUpdated(snapshots);
            }
            UpdateWidgetsData(result, allCrossFilter);
        }

        /// <summary>
        /// Unknown widgets are ignored.
        /// </summary>
        public void CrossFilterDeleted(Widget widget)
        {
            int index = GetWidgetIndex(widget);
            if (index >= 0)
            {
                WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
                if (wrapper != null)
                {
                    wrapper.CrossFilterDeleted();
                }
            }
        }

        /// <summary>
        /// Each snapshot's filter names the widget it came from through
        /// CrossFilteringSourceWidgetId; that source widget refreshes its selected items.
        /// </summary>
        private void CrossFilterUpdated(CPList snapshots)
        {
            for (int i = 0; i < snapshots.Count; i++)
            {
                GlobalFilter filter = (GlobalFilter)((GlobalFilterSnapshot)snapshots[i]).GetFilter();
                WidgetWrapper masterWidget = GetMasterWidgetForCrossFilter(filter);
                if (masterWidget != null)
                {
                    masterWidget.UdpdateCrossFiltersSelectedItems();
                }
            }
        }

        private WidgetWrapper GetMasterWidgetForCrossFilter(GlobalFilter filter)
        {
            for (int i = 0; i < _widgets.Count; i++)
            {
                WidgetWrapper w = (WidgetWrapper)_widgets[i];
                if (w.Widget.Id == filter.CrossFilteringSourceWidgetId)
                {
                    return w;
                }
            }
            return null;
        }

        /// <summary>
        /// Undo target for a single filter: restores the old snapshot and reloads the given widgets
        /// without highlighting.
        /// </summary>
        private void ApplyUndoRedoToGlobalFilter(CPList result, FilterInfoSnapshot snapshot)
        {
            FiltersUtility.Utility(ContextId).ReplaceGlobalFilter(_dashboard.GlobalFilters, (GlobalFilter)snapshot.GetFilter());
            _globalFiltersGrid.OnApplyFilter(snapshot);
            UpdateWidgetsData(result);
        }

        public void UpdateWidgetData(Widget widget)
        {
            UpdateWidgetData(widget, false);
        }

        /// <summary>
        /// Shows the loading state in the widget's view when it is on screen, then requests data at
        /// every index that holds this widget's id.
        /// </summary>
        public void UpdateWidgetData(Widget widget, bool isHighlightedFiltering)
        {
            var widgetView = GetWidgetView(widget);
            if(widgetView != null)
            {
                widgetView.RetrievingData(true, isHighlightedFiltering);
            }
            GetDataForWidget(widget, false, isHighlightedFiltering);
        }

        public void UpdateWidgetsData(CPList widgets)
        {
            UpdateWidgetsData(widgets, false);
        }

        public void UpdateWidgetsData(CPList widgets, bool isHighlightedFiltering)
        {
            for (int i = 0; i < widgets.Count; i++)
            {
                UpdateWidgetData((Widget)widgets[i], isHighlightedFiltering);
            }
        }

        /// <summary>
        /// Gives the wrapper and its view the edited widget; the view redraws fully when its viz
        /// does not exist yet or has zero width.
        /// </summary>
        public void UpdateWidgetVisualizationSettings(Widget widget)
        {
            int index = GetWidgetIndex(widget);
            if (index < 0 || _widgets == null || index >= _widgets.Count)
            {
                return;
            }
            WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
            wrapper.SetWidget(widget);
            var widgetView = GetWidgetView(widget);
            if (widgetView != null)
            {
                widgetView.SetWidget(wrapper);
                var viz = widgetView.GetViz();
                widgetView.Refresh(viz == null || viz.CurrentWidth == 0);
            }
        }


        /// <summary>
        /// Only the background color is copied into the stored widget; the view is told the theme
        /// changed so it repaints.
        /// </summary>
        public void UpdateWidgetBackgroundColor(Widget widget)
        {
            int index = GetWidgetIndex(widget);
            if (index < 0 || _widgets == null || index >= _widgets.Count)
            {
                return;
            }
            WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
            if (wrapper.Widget != null)
            {
                wrapper.Widget.CustomBackgroundColor = widget.CustomBackgroundColor;
                var widgetView = GetWidgetView(widget);
                if (widgetView != null)
                {
                    widgetView.ThemeUpdated();
                }
            }
        }

        /// <summary>
        /// An updated widget ends the editor session: its backup is deleted, the editing id is
        /// cleared and listeners are notified.
        /// </summary>
        public void WidgetUpdated(Widget widget)
        {
            ShowOnBoardingSaveDashboard();
            RemoveVisualizationFromStorage();
            NotifyWidgetUpdated(widget);
        }

        public void UpdateGlobalFilters()
        {
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.UpdateSnapshotsAndRefresh();
            }
        }

        public void UpdateQuickFilters()
        {
            for (int i = 0; i < _widgets.Count; i++)
            {
                ((WidgetWrapper)_widgets[i]).UpdateQuickFilters();
            }
        }

        public void UpdateDataSources(CPList newDataSources)
        {
            this._dashboard.DataSources = newDataSources;
        }

        /// <summary>
        /// The flow layout reuses item views, so the returned item's own widget id is checked; a
        /// view that currently shows another widget yields null.
        /// </summary>
        protected WidgetView GetWidgetView(Widget widget)
        {
            FlowLayoutItemView itemView = _flowLayout == null ? null : _flowLayout.GetFlowLayoutItem(widget.Id);
            if (itemView != null)
            {
                WidgetView w = (WidgetView)itemView;
                string widgetId = w.GetWidgetId();
                if (widgetId != null && widgetId.Equals(widget.Id))
                {
                    return w;
                }
            }
            return null;
        }

        /// <summary>
        /// Entering the editor also turns on dashboard edit mode and saves a backup of the widget
        /// so it can be restored later.
        /// </summary>
        public void WidgetPutInEditMode(Widget widget)
        {
            IsEditting = true;
            if (widget != null)
            {
                _edittingWidgetId = widget.Id;
                SaveVisualizationBackup(widget);
            }
            if (NavigationDelegate != null)
            {
                NavigationDelegate.UpdateUrl();
            }
        }

        public void AddDocumentDelegate(DashboardViewDocumentDelegate d)
        {
            _documentDelegate.AddDelegate(d);
        }

        public void RemoveDocumentDelegate(DashboardViewDocumentDelegate d)
        {
            _documentDelegate.RemoveDelegate(d);
        }

        private void NotifyWidgetUpdated(Widget widget)
        {
            _documentDelegate.FireWidgetUpdated(widget);
        }

        private void NotifyWidgetDeleted(int index)
        {
            _documentDelegate.FireWidgetDeleted(index);
        }

        private void NotifyWidgetAdded(Widget widget, int index)
        {
            _documentDelegate.FireWidgetAdded(widget, index);
        }

        private void NotifyWidgetMoved(int from, int to)
        {
            _documentDelegate.FireWidgetMoved(from, to);
        }

        /// <summary>
        /// Rebuilds the dashboard's widget list from the wrappers before handing the dashboard to
        /// the delegate to store; the delegate is expected to call DashboardSaved afterwards.
        /// </summary>
        public void SaveDashboard()
        {
            RVAnalyticsUtility.Instance(ContextId).LogSavedDashboard();
            AddModifiedWidgtesToDashboard();
            UpdateSavedWith();
            if (Delegate != null)
            {
                Delegate.DashboardViewSaveDashboard(this, _dashboard, false);
            }
        }

        private void SaveAsDashboard()
        {
            RVAnalyticsUtility.Instance(ContextId).LogSavedAsDashboard();
            UpdateSavedWith();
            AddModifiedWidgtesToDashboard();
            if (Delegate != null)
            {
                Delegate.DashboardViewSaveDashboard(this, _dashboard, true);
            }
        }

        /// <summary>
        /// The widget list is rebuilt in wrapper order. RawData widgets get their initial settings
        /// back before being added.
        /// </summary>
        private void AddModifiedWidgtesToDashboard()
        {
            CPList existingWidgets = _dashboard.Widgets;
            _dashboard.Widgets = new CPList();
            for (int i = 0; i < _widgets.Count; i++)
            {
                WidgetWrapper widgetWrapper = (WidgetWrapper)_widgets[i];
                if (widgetWrapper.WidgetType == VisualizationType.RawData) //Restore the initial VS because RawData cell is not enough for analytics
                {
                    widgetWrapper.Widget.VisualizationSettings = widgetWrapper.InitialVisualizationSettings;
                }
                _dashboard.AddWidget(widgetWrapper.Widget);
            }
        }

        protected virtual void UpdateSavedWith()
        {            
        }

        public static string GetSavedWith(string contextId)
        {
            return RVUtility.Utility(contextId).GetSavedWith();            
        }

        protected virtual void LogAnalytics(string categoryName, string action, string label)
        {
        }

        /// <summary>
        /// Takes a clone for DiscardChanges and remembers the current top undo item, or null when
        /// the stack is empty, for HasUnsavedChanges.
        /// </summary>
        private void UpdateLastSaved()
        {
            _lastSavedDashboard = _dashboard.CloneDashboard();
            _lastSavedUndoRedoItem = _undoRedo.UndoStack.Count() > 0 ? (IUndoRedoItem)_undoRedo.UndoStack.Peek() : null;
        }

        /// <summary>
        /// After UpdateLastSaved there are no unsaved changes, so setting IsEditting to false goes
        /// straight to EndEditMode.
        /// </summary>
        public void DashboardSaved()
        {
            UpdateLastSaved();
            IsRestoredDashboard = false;
            IsEditting = false;
            if (NavigationDelegate != null)
            {
                NavigationDelegate.UpdateUrl();
            }
        }

        /// <summary>
        /// Relies on wrapper i matching widget i; the document's widgets replace the wrappers'
        /// widget objects in place.
        /// </summary>
        private void UpdateWrapperWidgets()
        {
            int widgetCount = _dashboard.Widgets.Count;
            for (int i = 0; i < widgetCount; i++)
            {
                Widget w = (Widget)_dashboard.Widgets[i];
                ((WidgetWrapper)_widgets[i]).Widget = w;
            }
        }

        /// <summary>
        /// Removes the flow layout and filters bar and clears the wrappers, so the next
        /// SetDashboard rebuilds them through EnsureSubViews.
        /// </summary>
        public void CloseDashboard()
        {
            _dashboard = null;
            _isMaximized = false;
            if (HeaderView != null)
            {
                HeaderView.IsHidden = false;
                HeaderView.ShowLinkedBackButton(false);
            }
            if (_flowLayout != null)
            {
                RemoveSubview(_flowLayout);
                _flowLayout = null;
            }
            if (_globalFiltersGrid != null)
            {
                RemoveSubview(_globalFiltersContainer);
                _globalFiltersContainer = null;
                _globalFiltersGrid = null;
            }
            _widgets = new CPList();
        }

        /// <summary>
        /// Throws away all edits: rebuilds the dashboard from the restore copy or the last saved
        /// clone, recreates every wrapper, resets views, reloads all data and theme, and leaves
        /// edit mode with an empty undo history.
        /// </summary>
        public void DiscardChanges()
        {
            //clean up the dashboard
            if (IsRestoredDashboard && RestoreLatestDashboard != null)
            {
                _dashboard = RestoreLatestDashboard.CloneDashboard();
            }
            else
            {
                _dashboard = _lastSavedDashboard.CloneDashboard();
            }

            IsRestoredDashboard = false;
            HeaderView.Dashboard = _dashboard;
            _widgets = new CPList();
            int widgetCount = _dashboard.Widgets.Count;
            for (int i = 0; i < widgetCount; i++)
            {
                Widget w = (Widget)_dashboard.Widgets[i];
                _widgets.Add(new WidgetWrapper(ContextId, w, _dashboard));
                // Views still in the flow layout match by id and are reset to the restored widget.
                var view = GetWidgetView(w);
                if(view != null)
                {
                    view.ResetWidget(true);
                }
            }

            _flowLayout.Reset(false);
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.SetDashboard(_dashboard, false);
            }
            Reload(false);
            ApplyCurrentTheme();
            ClearUndoRedo();
            _lastSavedUndoRedoItem = null;
            HeaderView.UpdateUndoRedoButtons(false, false);
            View_RefreshTitle();
            // With the history cleared and the restored flag off, HasUnsavedChanges is false here,
            // so leaving edit mode does not prompt again.
            IsEditting = false;
            _documentDelegate.FireDashboardDocumentChanged(_dashboard);
        }

        private void ClearUndoRedo()
        {
            _undoRedo = UndoRedo.Create();
        }

        /// <summary>
        /// Compares the top undo item with the one saved. For example, save after two edits, undo
        /// once and the top differs, so there are changes; redo and it matches again. With nothing
        /// saved any undoable item counts, and an empty stack after a save means the user undid
        /// past it.
        /// </summary>
        public bool HasUnsavedChanges()
        {
            bool hasChanges = false;
            if (_lastSavedUndoRedoItem == null)
            {
                hasChanges = _undoRedo.CanUndo;
            }
            else if (_undoRedo.UndoStack.Count() > 0)
            {
                hasChanges = !ReferenceEquals(_lastSavedUndoRedoItem, _undoRedo.UndoStack.Peek());
            }
            else
            {
                hasChanges = true;
            }
            return hasChanges;
        }

        public void Refresh()
        {
            Reload(true);
            RVAnalyticsUtility.Instance(ContextId).LogDashboardRefreshed();
        }

        /// <summary>
        /// Unknown ids do nothing.
        /// </summary>
        public void RefreshWidget(string widgetId)
        {
            int widgetIndex = DashboardDocumentUtils.GetWidgetIndexById(_dashboard, widgetId);
            if (widgetIndex >= 0)
            {
                RefreshWidgetDataAtIndex(widgetIndex);
            }
        }

        private void Reload(bool refresh)
        {
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.Reload(refresh);
            }
            LoadDataFromAllWidgets(refresh);
        }

        /// <summary>
        /// Refreshes the filters bar's data first, then reloads only this widget; the load counters
        /// are not reset for a single widget.
        /// </summary>
        private void RefreshWidgetDataAtIndex(int widgetIndex)
        {
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.UpdateData(true);
            }
            LoadDataFromWidget(widgetIndex, true);
        }

        /// <summary>
        /// Normalizes the dashboard's theme id to a known one first so the current thumbnail is
        /// marked selected. Picking a theme applies it, logs analytics only when it differs and
        /// records an undo entry.
        /// </summary>
        private void ShowThemePicker(CPPopupListViewCellBase cell)
        {
            CPList themeIds = DashboardThemeManager.Manager(ContextId).GetThemeIds();
            _dashboard.ThemeId = DashboardThemeManager.Manager(ContextId).GetMatchingThemeId(_dashboard.ThemeId);

            CPList items = new CPList();
            for (int i = 0, n = themeIds.Count; i < n; i++)
            {
                string thm = (string)themeIds[i];
                items.Add(new DashboardThemeThumbnailPopupListItem(ContextId, null, _dashboard, thm, thm == _dashboard.ThemeId, (o) =>
                {
                    string oldTheme = _dashboard.ThemeId;
                    string newTheme = (string)o;
                    if (oldTheme == null || !oldTheme.Equals(newTheme))
                    {
                        RVAnalyticsUtility.Instance(ContextId).LogDashboardChangedTheme(newTheme);
                    }

                    ApplyNewTheme(newTheme);

                    ApplyCurrentTheme();

                    AddUndoRedoChange(() =>
                    {
                        ApplyNewTheme(oldTheme);
                        ApplyCurrentTheme();
                    }, () =>
                    {
                        ApplyNewTheme(newTheme);
                        ApplyCurrentTheme();
                    });
                    return true;
                }));
            }

            CPPopupManager.ShowGrid(cell, cell, items, 2, CPPopupPosition.Above, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardThemes));
        }

        /// <summary>
        /// Errors count as finished; for example 4 widgets with 3 loaded and 1 error report true.
        /// </summary>
        private bool AllWidgetAreLoaded()
        {
            return _loadedWidgetCount + _errorWidgetCount >= _widgets.Count;
        }

        /// <summary>
        /// Stores the data, clears any error, updates the view and, when everything has loaded,
        /// restarts a pending export and fires DataReceived. The count is raised before the bounds
        /// check, so a result for a deleted index still counts.
        /// </summary>
        private void WidgetDataReceived(int index, IDataTableResult data, bool refresh, IDataTableResult highlightedData)
        {
            // The stripe watermark is added when the first data arrives if it was not created
            // during setup.
            if (WatermarkType != DashboardWatermarkType.None && _stripeWatermark == null)
            {
                AddStripeWatermark();
                TriggerSizeChanged();
            }
            _loadedWidgetCount++;
            if (_widgets.Count <= index)
            {
                return;
            }
            WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
            wrapper.Data = data;
            wrapper.HighlightedData = highlightedData;
            wrapper.Error = null;
            WidgetView view = GetWidgetView(wrapper.Widget);
            if (view != null)
            {
                view.DataReceived(refresh);
            }
            if (_waitingDataForExportFormat != null && AllWidgetAreLoaded())
            {
                ExportDashboardData(false, _waitingDataForExportFormat);
            }

            VerifyAndFireDataReceivedEvent();
        }

        private void VerifyAndFireDataReceivedEvent()
        {
            if (AllWidgetAreLoaded())
            {
                FireDataReceivedEvent();
            }
        }

        protected virtual void FireDataReceivedEvent()
        {
            if (Delegate != null)
            {
                Delegate.DataReceived();
            }
        }

        /// <summary>
        /// Counterpart to WidgetDataReceived for failures; the error replaces any data or resource,
        /// still counts toward completion and can restart a pending export.
        /// </summary>
        private void WidgetDataError(int index, ReportPlusError error)
        {
            _errorWidgetCount++;
            // A negative index, or one past a deleted widget, still counts as an error but
            // touches no wrapper.
            if (index < 0 || index >= _widgets.Count)
            {
                return;
            }
            WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
            if (wrapper == null)
            {
                return; //Error with critical dataSource means the dashboard is invalid and this can be called early on when widgets dont exist yet
            }
            wrapper.Data = null;
            wrapper.Resource = null;
            wrapper.Error = error;
            if (_waitingDataForExportFormat != null && AllWidgetAreLoaded())
            {
                ExportDashboardData(false, _waitingDataForExportFormat);
            }
            // For access or authentication failures the widget's data source moves from the valid
            // to the missing list, which changes how later loads treat it (see
            // GetUnavailableOAuthDsForWidget).
            if (IsInvalidDataSourceError(error, wrapper.Widget))
            {
                RemoveValidDatasource(wrapper.Widget);
            }
            var widgetView = GetWidgetView(wrapper.Widget);
            if (widgetView != null)
            {
                widgetView.ErrorReceived(error);
            }
            VerifyAndFireDataReceivedEvent();
        }

        /// <summary>
        /// Access denied and unauthenticated always count. An unqualified data source counts only
        /// when its provider supports public links; the resource item's data source is checked when
        /// there is one.
        /// </summary>
        private bool IsInvalidDataSourceError(ReportPlusError error, Widget widget)
        {
            if (error.ErrorCode == ReportPlusErrorCode.DATA_SOURCE_UNQUALIFIED)
            {
                if (widget.DataSpec != null)
                {
                    var dsId = widget.DataSpec.DataSourceItem.DataSourceId;
                    if (widget.DataSpec.DataSourceItem.ResourceItem != null)
                    {
                        dsId = widget.DataSpec.DataSourceItem.ResourceItem.DataSourceId;
                    }

                    var ds = _dashboard.GetDataSource(dsId);

                    return ds != null && Infragistics.ReportPlus.DataLayer.Api.DataLayerUtility.HasPublicLinkSupport(ds.Provider, SdkUtility.IsEmbedded());
                }
                return false;
            }

            return error.ErrorCode == ReportPlusErrorCode.ACCESS_DENIED || error.ErrorCode == ReportPlusErrorCode.DATA_SOURCE_UNAUTHENTICATED;
        }

        /// <summary>
        /// Resets the completion counters and clears every wrapper's data, resource and error
        /// before a full reload, so AllWidgetAreLoaded waits for fresh results.
        /// </summary>
        private void NotifyWidgetsRetrievingData()
        {
            _loadedWidgetCount = 0;
            _errorWidgetCount = 0;
            int widgetCount = _widgets.Count;
            for (int i = 0; i < widgetCount; i++)
            {
                NotifyWidgetRetrievingData(i);
            }
        }

        /// <summary>
        /// Clears one wrapper and shows its loading state; the counters are left as they are.
        /// </summary>
        private void NotifyWidgetRetrievingData(int index)
        {
            WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
            wrapper.Data = null;
            wrapper.Resource = null;
            wrapper.Error = null;
            WidgetView view = GetWidgetView(wrapper.Widget);
            if (view != null)
            {
                view.RetrievingData(true);
            }
        }

        /// <summary>
        /// Stores the resource, clears any error and counts the widget as loaded, then checks for a
        /// pending export and the DataReceived event like WidgetDataReceived.
        /// </summary>
        private void WidgetResourceReceived(int index, ResourceResult resource)
        {
            WidgetWrapper wrapper = (WidgetWrapper)_widgets[index];
            wrapper.Resource = resource;
            wrapper.Error = null;
            WidgetView view = GetWidgetView(wrapper.Widget);
            if (view != null)
            {
                view.ResourceReceived();
            }
            _loadedWidgetCount++;
            if (_waitingDataForExportFormat != null && AllWidgetAreLoaded())
            {
                ExportDashboardData(false, _waitingDataForExportFormat);
            }
            VerifyAndFireDataReceivedEvent();
        }

        public object Assets
        {
            get
            {
                if (Delegate != null)
                {
                    return Delegate.Assets;
                }
                return null;
            }
        }

        public string CategoryGroupingSeparator
        {
            get
            {
                if (Delegate != null)
                {
                    return Delegate.CategoryGroupingSeparator;
                }
                // Without a delegate, categories are split on "/".
                return "/";
            }
        }

        public VisualizationType DefaultVisualization
        {
            get
            {
                if (Delegate != null)
                {
                    return Delegate.DefaultVisualization;
                }
                // Without a delegate, new widgets default to a column chart.
                return VisualizationType.ColumnChart;
            }
        }

        public string DefaultCustomVisualization
        {
            get
            {
                if (Delegate != null)
                {
                    return Delegate.DefaultCustomVisualization;
                }
                return null;
            }
        }

        /// <summary>
        /// Requires a dashboard; the theme is looked up by the dashboard's theme id.
        /// </summary>
        public DashboardTheme Theme
        {
            get
            {
                return DashboardThemeManager.Manager(ContextId).GetTheme(_dashboard.ThemeId);
            }
        }

        public void ApplyCurrentTheme()
        {
            DashboardTheme theme = this.Theme;
            // Single-visualization mode paints the view with the widget background instead of the
            // dashboard background.
            int color = IsSingleVisualizationMode ? theme.WidgetBackgroundColor : theme.DashboardBackgroundColor;
            Color nativeColor = theme.ResolveNativeColor(color);
            SetBackgroundColor(nativeColor);
            HeaderView.ApplyTheme(theme);
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.ApplyThemeById(_dashboard.ThemeId);
            }
        }

        private double _currentInset = 0;

        /// <summary>
        /// The bottom inset is the extra edit space when editing with resizable items, 0 when
        /// maximized and the base inset otherwise; the layout is refreshed only when the value
        /// changes.
        /// </summary>
        private void AdjustFlowLayoutInset()
        {
            double newBottomInset = base.BottomInset;
            if (this.IsEditting && CanVisualizationsResize())
            {
                newBottomInset = _flowLayoutBottomInset;
            }
            else if(this._isMaximized)
            {
                newBottomInset = 0;
            }

            if (newBottomInset != this._currentInset)
            {
                _flowLayout.SetInsets(0, 0, newBottomInset, 0);
                this._flowLayout.Refresh(false);
                this._currentInset = newBottomInset;
            }
        }

        /// <summary>
        /// Sets the theme id on the dashboard and on every wrapper; views on screen repaint
        /// themselves.
        /// </summary>
        public void ApplyNewTheme(string themeName)
        {
            _dashboard.ThemeId = themeName;
            int widgetCount = _widgets.Count;
            for (int i = 0; i < widgetCount; i++)
            {
                WidgetWrapper wrapper = (WidgetWrapper)_widgets[i];
                wrapper.ThemeId = themeName;
                if (_flowLayout != null)
                {
                    WidgetView widgetView = this.GetWidgetView(wrapper.Widget);
                    if (widgetView != null)
                    {
                        widgetView.ThemeUpdated();
                    }
                }
            }
        }

        private bool _limitFlowLayoutByWidth = false;
        private bool _limitFlowLayoutByHeight = false;

        /// <summary>
        /// Stacks the views from the top: error stripe, extra subclass elements, header, filters
        /// bar, then the empty state and flow layout fill the rest inside the theme margin. Export
        /// copies only place the filters bar and flow layout. It also re-applies a pending maximize
        /// and a pending editor restore.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            if (global::Reveal.Sdk.SdkUtility.IsEmbedded())
            {
                this.CurrentTheme.UpdateAppScreenSize(w);
            }
            int margin = 0;
            double headerHeight = margin;
            double overflowHeight = this.CurrentTheme.VerySmallHitSize;
            // The background watermark appears only on an empty dashboard with a watermark type,
            // and is removed again once widgets exist.
            bool showBackgroundWatermark = _widgets.Count == 0 && WatermarkType != DashboardWatermarkType.None;
            if (showBackgroundWatermark && this._backgroundWatermark == null)
            {
                string watermarkText = RPUIUtility.GetWatermarkLabel(WatermarkType);
                this._backgroundWatermark = new CPWatermark(ContextId, watermarkText);
                this._backgroundWatermark.TextOpacity = .15;
                this._backgroundWatermark.Location = CPWatermarkLocation.Center;
                AddSubview(this._backgroundWatermark);
            }
            if (!showBackgroundWatermark && this._backgroundWatermark != null)
            {
                RemoveSubview(this._backgroundWatermark);
                this._backgroundWatermark = null;
            }
            if (this._backgroundWatermark != null)
            {
                this._backgroundWatermark.BringToFront();
                _backgroundWatermark.MeasureView(_backgroundWatermark, 0, 0, w, h);
            }

            if (_dashboard != null)
            {
                // The margin is 0 until a dashboard is set, then the theme's widget margin.
                margin = this.Theme.WidgetMargin;
            }

            if (_flowLayout == null)
            {
                return;
            }

            if (_isDashboardViewForExport)
            {
                if (_globalFiltersGrid != null)
                {
                    if (_globalFiltersGrid.NumberOfItemsInGrid > 0 && this.ShowGlobalFilters() && !this._isMaximized)
                    {
                        _globalFiltersContainer.IsHidden = false;
                        _globalFiltersGrid.ToggleFocusElements(false);
                        MeasureView(_globalFiltersGrid, 0, 0, w, overflowHeight);
                        headerHeight += overflowHeight;
                    }
                    else
                    {
                        _globalFiltersContainer.IsHidden = true;
                    }
                }
                MeasureView(_flowLayout, 0, headerHeight, w, h - headerHeight);
            }
            else
            {
                // Views 500 units or narrower use a single full-width column of items 25 blocks
                // tall; views 500 or lower but wider scroll horizontally with items 25 blocks wide
                // and full height.
                _limitFlowLayoutByWidth = w <= NativeUIUtility.Utility().Densify(500);
                _limitFlowLayoutByHeight = h <= NativeUIUtility.Utility().Densify(500);

                if(_limitFlowLayoutByHeight && !_limitFlowLayoutByWidth)
                {
                    _flowLayout.SetDirection(FlowLayoutDirection.Horizontal);
                }
                else
                {
                    _flowLayout.SetDirection(FlowLayoutDirection.Vertical);
                }

                AdjustFlowLayoutInset();
                
                if (_errorStripe != null)
                {
                    // The error stripe is placed first at the top and pushes everything below it
                    // down.
                    MeasureView(_errorStripe, 0, headerHeight, w, this.CurrentTheme.MediumHitSize);
                    headerHeight += this.CurrentTheme.MediumHitSize;
                }

                headerHeight += RenderAdditionalElements(w, headerHeight);

                if (ShowDashboardHeader()) // Configured hide header case
                {
                    // While maximized the header is moved above the top edge, one small hit size
                    // high, instead of being removed.
                    if (_isMaximized)
                    {
                        MeasureView(HeaderView, 0, -overflowHeight, w, overflowHeight);
                    }
                    else
                    {
                        double hH = HeaderView.LayoutViews(w, h, false);
                        MeasureView(HeaderView, 0, headerHeight, w, hH);
                        headerHeight += hH;
                    }
                }

                // The bar is shown only when it has filters, the delegate allows it and no widget
                // is maximized; the branch for a maximized widget without bindings parks it above
                // the top edge.
                if (_globalFiltersGrid != null)
                {
                    if (_globalFiltersGrid.NumberOfItemsInGrid > 0 && this.ShowGlobalFilters() && !this._isMaximized)
                    {
                        _globalFiltersContainer.IsHidden = false;
                        _globalFiltersGrid.IsHidden = false;
                        if (!HeaderView.IsEmptyState && (!_isMaximized || !_widgetHidesGlobalFilters))
                        {
                            _globalFiltersGrid.ToggleFocusElements(true);
                            double padding = this.CurrentTheme.Padding5;
                            double padding2 = this.CurrentTheme.Padding5;
                            // The container is 5 units taller than the bar and the bar is inset 5
                            // units on each side.
                            MeasureView(_globalFiltersContainer, 0, headerHeight, w, overflowHeight + padding2);
                            _globalFiltersContainer.MeasureView(_globalFiltersGrid, padding, 0, w - padding * 2, overflowHeight);
                            headerHeight += overflowHeight + padding2;
                        }
                        else
                        {
                            _globalFiltersGrid.ToggleFocusElements(false);
                            MeasureView(_globalFiltersContainer, 0, -overflowHeight, w, overflowHeight);
                            _globalFiltersContainer.MeasureView(_globalFiltersGrid, 0, 0, w, overflowHeight);
                        }
                    }
                    else
                    {
                        _globalFiltersContainer.IsHidden = true;
                    }
                }
                if (_emptyState != null && !_emptyState.IsHidden)
                {
                    MeasureView(_emptyState, margin, headerHeight, w - margin * 2, h - headerHeight - margin);
                    var canAddVisualizations = Delegate != null && Delegate.CanDashboardViewAddVisualization();
                    if (this.IsEditting && canAddVisualizations)
                    {
                        _emptyState.UnhideShowMeLabel();
                    }
                    else
                    {
                        _emptyState.HideShowMeLabel();
                    }
                }

                // The margin is added once above the flow layout and once on each side and below
                // it.
                headerHeight += margin;
                MeasureView(_flowLayout, margin, headerHeight, w - margin * 2, h - headerHeight - margin);

                // Completes a maximize requested before the flow layout could do it, for example
                // from navigation parameters during the first load.
                if (MaximizedWidgetIndex != -1 && !_isMaximized)
                {
                    _flowLayout.MaximizeItem(MaximizedWidgetIndex, false);
                }

                // A widget restored from backup is reopened in the editor if it is on the
                // dashboard, otherwise treated as a newly created widget; the flag is cleared
                // either way so this happens once.
                if (_edittingWidget != null && _editWidgetNeedsRestoring)
                {
                    WidgetView wView = GetWidgetView(_edittingWidget);
                    if (wView != null)
                    {
                        wView.EditWidget(_edittingWidget);
                    }
                    else
                    {
                        NotifyWidgetCreated(_edittingWidget);
                    }
                    _editWidgetNeedsRestoring = false;
                }

                if (this._stripeWatermark != null)
                {
                    // The stripe watermark is 200 by 40 units, anchored at the bottom right inside
                    // two margins and kept above the other views.
                    double stripeWidth = NativeUIUtility.Utility().Densify(200);
                    double stripeHeight = NativeUIUtility.Utility().Densify(40);
                    MeasureView(this._stripeWatermark, w - stripeWidth - margin * 2,
                        h - stripeHeight, stripeWidth, stripeHeight);
                    this._stripeWatermark.BringToFront();
                }
            }
        }

        protected virtual double RenderAdditionalElements(double width, double top)
        {
            return 0;
        }

        /// <summary>
        /// Reuses a cell keyed by widget id when the flow layout has one, otherwise creates a
        /// WidgetView wired to this view's blocks and delegates. Export copies get no animations
        /// and no header tools.
        /// </summary>
        public FlowLayoutItemView GetCell(FlowLayoutView flowLayout, int index)
        {
            WidgetWrapper widgetWrapper = (WidgetWrapper)_widgets[index];
            string wId = widgetWrapper.Widget.Id;
            WidgetView wView = (WidgetView)flowLayout.DequeueReusableCell(wId);
            if (wView == null)
            {
                bool forceLoadingGlassPane = widgetWrapper.Data == null && VisualizationHelper.VisualizationRequiresData(widgetWrapper.Widget);//Some widgets could be loading synchronously even before the flow layout asks for them
                wView = new WidgetView(CreateDataClientFactory(), ContextId, null, widgetWrapper.WidgetType, wId, forceLoadingGlassPane, false, ShowGlobalFilters());
                wView.WidgetViewManagerKey = this._widgetViewManagerId;
                wView.WidgetClickedBlock = this.WidgetClickedBlock;
                wView.TooltipShowingBlock = this.TooltipShowingBlock;
                wView.WidgetLinkingBlock = this.WidgetLinkingBlock;
                wView.WidgetLinkingUrlBlock = this.WidgetLinkingUrlBlock;
                wView.DashboardDelegate = this;
                wView.FeaturesDelegate = this;
                wView.DisableVizAnimations = this._isDashboardViewForExport;
                wView.HideHeaderTools = this._isDashboardViewForExport;
            }
            widgetWrapper.ShowChangeDataSource = Delegate != null && Delegate.ShowChangeDataSource();
            wView.SetWidget(widgetWrapper);
            // A lone widget is selected automatically, except in export copies.
            if (_widgets.Count == 1 && !_isDashboardViewForExport)
            {
                wView.SelectWidget();
            }
            return wView;
        }

        public int NumberOfHorizontalBlocksInFlowLayoutViewport()
        {
            return DashboardView._flowLayoutMaxWidth;
        }

        public int NumberOfVerticalBlocksInFlowLayoutViewport()
        {
            return DashboardView._flowLayoutMaxWidth;
        }

        public int NumberOfItemsInFlowLayout()
        {
            return _dashboard == null ? 0 : _dashboard.Widgets.Count;
        }

        /// <summary>
        /// Narrow views give every item the full width; short views give 25 blocks; otherwise auto
        /// layout or the widget's stored column span decides.
        /// </summary>
        public int HorizontalBlocksForItemInFlowLayout(int index)
        {
            if(_limitFlowLayoutByWidth)
            {
                return _flowLayoutMaxWidth;
            }
            else if (_limitFlowLayoutByHeight)
            {
                return 25;
            }
            else if (_dashboard.UseAutoLayout)
            {
                return DashboardView.GetAutoLayoutColSpan(index, _dashboard.Widgets.Count);
            }
            else
            {
                return ((Widget)_dashboard.Widgets[index]).ColumnSpan;
            }
        }

        /// <summary>
        /// Picks how many widgets share a row (1 for one widget, 2 for up to 4, 3 for 5 or 6, 4
        /// from 7) and fills full rows first. For 5 widgets the first 3 get 20 blocks each and the
        /// last 2 get 30; for 9, the first 8 get 15 and the last gets the full 60.
        /// </summary>
        public static int GetAutoLayoutColSpan(int index, int widgetsCount)
        {
            double levelCount = 1;
            if (widgetsCount > 1 && widgetsCount < 5)
            {
                levelCount = 2;
            }
            if (widgetsCount > 4 && widgetsCount < 7)
            {
                levelCount = 3;
            }
            else if (widgetsCount >= 7)
            {
                levelCount = 4;
            }
            // When the widgets fill every row evenly, every index is below widgetsLeftOver, so the
            // division by widgetsInLastLevel is not reached with zero.
            int widgetsPerLevel = (int)Math.Floor(widgetsCount / levelCount);
            int widgetsLeftOver = (int)(widgetsPerLevel * levelCount);
            int widgetsInLastLevel = widgetsCount - widgetsLeftOver;
            if (index < widgetsLeftOver)
            {
                return (int)(_flowLayoutMaxWidth / levelCount);
            }
            else
            {
                return _flowLayoutMaxWidth / widgetsInLastLevel;
            }
        }

        /// <summary>
        /// Mirror of the horizontal rule: narrow views give 25 blocks, short views the full height,
        /// otherwise auto layout or the stored row span.
        /// </summary>
        public int VerticalBlocksForItemInFlowLayout(int index)
        {
            if (_limitFlowLayoutByWidth)
            {
                return 25;
            }
            else if (_limitFlowLayoutByHeight)
            {
                return _flowLayoutMaxWidth;
            }
            else if (_dashboard.UseAutoLayout)
            {
                return DashboardView.GetAutoLayoutRowSpan(index, _dashboard.Widgets.Count);
            }
            else
            {
                return ((Widget)_dashboard.Widgets[index]).RowSpan;
            }
        }

        /// <summary>
        /// One or two widgets take the full height; more widgets take half, so two rows fit per
        /// screen.
        /// </summary>
        public static int GetAutoLayoutRowSpan(int index, int widgetsCount)
        {
            if (widgetsCount <= 2)
            {
                return _flowLayoutMaxWidth;
            }
            else
            {
                return _flowLayoutMaxWidth / 2;
            }
        }

        /// <summary>
        /// Set when a resize starts while auto layout is on. FinishedResizingItem then adds no
        /// resize undo entry, because the auto layout change already recorded one, and shows a
        /// tooltip instead.
        /// </summary>
        private bool _sizeChangeTurnedAutoLayoutOff = false;

        /// <summary>
        /// A manual resize first turns auto layout off and copies the computed spans into the
        /// widgets, then stores the new width, at least 10 blocks, on the widget.
        /// </summary>
        public int NewWidthForFlowLayoutItem(FlowLayoutView flowLayout, int width, int index)
        {
            if(!_sizeChangeTurnedAutoLayoutOff)
            {
                _sizeChangeTurnedAutoLayoutOff = _dashboard.UseAutoLayout;// Only track turning auto layout off after it's turned on once.
            }
            ChangeAutoLayout(false, true);
            width = Math.Max(width, 10);
            ((Widget)_dashboard.Widgets[index]).ColumnSpan = width;
            return width;
        }

        /// <summary>
        /// Same as the width case for row spans, with the same 10-block minimum.
        /// </summary>
        public int NewHeightForFlowLayoutItem(FlowLayoutView flowLayout, int height, int index)
        {
            if (!_sizeChangeTurnedAutoLayoutOff)
            {
                _sizeChangeTurnedAutoLayoutOff = _dashboard.UseAutoLayout;// Only track turning auto layout off after it's turned on once.
            }
            ChangeAutoLayout(false, true);
            height = Math.Max(height, 10);
            ((Widget)_dashboard.Widgets[index]).RowSpan = height;
            return height;
        }

        /// <summary>
        /// When auto layout was off, records an undo entry that resizes the item back and forth;
        /// the flag is cleared for the next resize either way.
        /// </summary>
        public void FinishedResizingItem(FlowLayoutView flowLayout, int item, int fromWidth, int fromHeight, int toWidth, int toHeight)
        {
            if(!_sizeChangeTurnedAutoLayoutOff)
            {
                AddUndoRedoChange(() =>
                {
                    _flowLayout.ResizeItem(item, toWidth, toHeight, fromWidth, fromHeight, true);
                }, () => 
                {
                    _flowLayout.ResizeItem(item, fromWidth, fromHeight, toWidth, toHeight, true);
                });
            }
            else
            {
                HeaderView.ShowOverflowTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AutoLayoutTooltip), 3);
            }

            _sizeChangeTurnedAutoLayoutOff = false; //Undo/Redo is handled by turning off auto layout
            RVAnalyticsUtility.Instance(ContextId).LogDashboardChangedLayout();
        }

        /// <summary>
        /// Moves the widget and its wrapper between the same positions so the two lists stay
        /// parallel, then notifies listeners.
        /// </summary>
        public int MoveFlowLayoutItemTo(FlowLayoutView flowLayout, int from, int to)
        {
            Widget w = (Widget)_dashboard.Widgets[from];
            _dashboard.RemoveWidgetAt(from);
            _dashboard.InsertWidget(to, w);

            object wrapper = _widgets[from];
            _widgets.RemoveAt(from);
            _widgets.Insert(to, wrapper);

            NotifyWidgetMoved(from, to);
            return to;
        }

        /// <summary>
        /// The move is already done; the undo entry moves it back and the redo moves it again.
        /// </summary>
        public void FinishedMovingItem(FlowLayoutView flowLayout, int from, int to)
        {
            AddUndoRedoChange(() =>
            {
                _flowLayout.MoveItem(to, from, true);
            }, () =>
            {
                _flowLayout.MoveItem(from, to, true);
            });
        }

        /// <summary>
        /// Resizing is off in narrow or short views and while a widget is maximized.
        /// </summary>
        private bool CanVisualizationsResize()
        {
            return (_limitFlowLayoutByWidth == false && _limitFlowLayoutByHeight == false && _isMaximized == false);
        }

        public bool IsFlowLayoutItemResizable(FlowLayoutView flowLayout, int index)
        {
            return CanVisualizationsResize();
        }

        public bool IsFlowLayoutItemMovable(FlowLayoutView flowLayout, int index)
        {
            return true;
        }

        /// <summary>
        /// A click follows the widget's first action when it has a maximize link. Dashboard targets
        /// go to the app's linking block first and otherwise to the viz; URL targets open the URL
        /// and then maximize, and every other click simply maximizes.
        /// </summary>
        public void WidgetClickedAtIndex(int index)
        {
            Widget clickedWidget = (Widget)_dashboard.Widgets[index];
            bool hasLink = DashboardLinkingHelper.HasMaximizeDashboardLink(clickedWidget);
            Infragistics.ReportPlus.DashboardModel.Action action = null;
            DashboardActionTriggerType trigger = DashboardActionTriggerType.Click;
            if (hasLink)
            {
                trigger = clickedWidget.ActionsModel.Trigger;
                action = clickedWidget.ActionsModel.Actions[0];
            }
            if (hasLink && action.Type == DashboardActionTargetType.Dashboard) // NOTE: Action of type dashboard is only supported for maximized visualization
            {
                // Let the app the opportunity to fully control this link
                bool appNotified = false;
                // The block returns whether the app takes over; its callback receives the target
                // dashboard and a continuation, which are passed on to build the link popup.
                if (WidgetLinkingBlock != null)
                {
                    appNotified = WidgetLinkingBlock(action, null, (targetDashboard, continueBlock) =>
                    {
                        RetrievedDashboardForLinking((IDashboardDocument)targetDashboard, index, (Infragistics.ReportPlus.DashboardModel.Action)action, (DashboardActionTriggerType)trigger, (ObjectBlock)continueBlock);
                    });
                }
                if (!appNotified)
                {
                    GetWidgetView(clickedWidget).GetViz().LinkDashboard(action, trigger, null, null, -1);
                }
            }
            else
            {
                if (hasLink && action.Type == DashboardActionTargetType.Url)
                {
                    NativeUIUtility.Utility().OpenUrl(action.Url);
                }
                MaximizeWidgetAtIndex(index);
                RVAnalyticsUtility.Instance(ContextId).LogMaximizedWidget();
            }
        }

        /// <summary>
        /// Before the flow layout exists only the index is stored. A negative index minimizes;
        /// otherwise any maximized widget is minimized without animation first, and the new one is
        /// maximized now when the layout has width, or later by SizeChanged.
        /// </summary>
        public void MaximizeWidgetAtIndex(int index)
        {
            if (_flowLayout == null)
            {
                MaximizedWidgetIndex = index;
                return;
            }

            int lastMaximized = MaximizedWidgetIndex;
            if (index < 0)
            {
                MaximizedWidgetIndex = -1;
                _flowLayout.Minimize(_supportsFlowLayoutAnimations);
            }
            else
            {
                if (lastMaximized >= 0)
                {
                    _flowLayout.Minimize(false);
                }
                MaximizedWidgetIndex = index;
                if (_flowLayout.CurrentWidth > 0)
                {
                    _flowLayout.MaximizeItem(index, _supportsFlowLayoutAnimations);
                }
            }
        }

        /// <summary>
        /// A null target dashboard stops the link silently.
        /// </summary>
        private void RetrievedDashboardForLinking(IDashboardDocument targetDashboard, int index, Infragistics.ReportPlus.DashboardModel.Action action, Infragistics.ReportPlus.DashboardModel.DashboardActionTriggerType trigger, ObjectBlock continueBlock)
        {
            if (targetDashboard == null)
            {
                return;
            }
            DashboardLinkingHelper.CreateDashboardLinkPopup(_dashboard, targetDashboard, action, trigger, null, null, -1, null, null, continueBlock);
        }

        /// <summary>
        /// Clears the maximized flag first, updates header and filters, then minimizes the flow
        /// layout after the header update completes.
        /// </summary>
        public void Minimize()
        {
            _isMaximized = false;
            UpdateMaximizedState(() =>
            {
                _flowLayout.Minimize(_supportsFlowLayoutAnimations);
            });
        }

        /// <summary>
        /// Returns null unless a widget is maximized.
        /// </summary>
        public Widget GetMaximizedWidget()
        {
            if (_isMaximized)
            {
                return (Widget)_dashboard.Widgets[MaximizedWidgetIndex];
            }
            return null;
        }

        private void MaximizedIndexChanged(int index)
        {
            MaximizedWidgetIndex = index;
            MaximizedStateChanged();
        }

        /// <summary>
        /// Reads the flow layout's state; only a newly maximized state is handled here, since
        /// Minimize runs the minimized path itself.
        /// </summary>
        private void MaximizedStateChanged()
        {
            _isMaximized = _flowLayout.IsMaximized;
            if (_isMaximized)
            {
                UpdateMaximizedState(null);
            }
        }

        /// <summary>
        /// Freezes the flow layout and its scrolling while maximized, limits the filters bar to
        /// widget-bound filters, toggles the paging registration and header edit focus, animates
        /// the header, and tells every visible widget view about the new state.
        /// </summary>
        private void UpdateMaximizedState(ExecutionBlock onUpdateHeaderComplete)
        {
            if (_isMaximized)
            {
                _flowLayout.Disable();
            }
            else
            {
                _flowLayout.Enable();
            }

            bool maximizeOrThumbStateChange = !_isMaximized;
            _flowLayout.SetCanScroll(maximizeOrThumbStateChange);
            _flowLayout.SetScrollBarVisiblitity(maximizeOrThumbStateChange, maximizeOrThumbStateChange);
            if (this.ShowDashboardHeader())
            {
                HeaderView.IsHidden = false;
            }
            _widgetHidesGlobalFilters = false;

            _globalFiltersGrid.DisplayWidgetBoundFiltersOnly = _isMaximized;

            if (_isMaximized)
            {
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().UnregisterPagingContainer(this._pagingRegId);
                Widget clickedWidget = (Widget)_dashboard.Widgets[MaximizedWidgetIndex];
                // A maximized widget without data bindings hides the global filters entirely,
                // since none of them would apply to it.
                if (clickedWidget.DataSpec.Bindings == null || clickedWidget.DataSpec.Bindings.Bindings.Count == 0)
                {
                    _widgetHidesGlobalFilters = true;
                }
                else
                {
                    _globalFiltersGrid.Refresh();
                }
            }
            else
            {
                MaximizedWidgetIndex = -1; // Delay this setting so that the Minimize animation completes for the right widget
                _globalFiltersGrid.Refresh();
                this._pagingRegId = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().RegisterPagingContainer(this._flowLayout);
            }

            this.HeaderView.EditButtonFocus(!_isMaximized);

            UpdateHeader(_isMaximized, _supportsFlowLayoutAnimations, onUpdateHeaderComplete);
            {
                int widgetCount = _dashboard.Widgets.Count;
                for (int i = 0; i < widgetCount; i++)
                {
                    Widget w = (Widget)_dashboard.Widgets[i];
                    WidgetView wView = this.GetWidgetView(w);
                    if (wView != null)
                    {
                        wView.WidgetStateChanged(_isMaximized);
                    }
                }
            }

            if (NavigationDelegate != null)
            {
                NavigationDelegate.UpdateUrl();
            }
        }

        /// <summary>
        /// Runs the same layout and completion steps with or without animation; onComplete always
        /// runs after the header work.
        /// </summary>
        private void UpdateHeader(bool hiding, bool animate, ExecutionBlock onComplete)
        {
            if (animate)
            {
                Animate(this.CurrentTheme.AnimationDuration,
                   () =>
                   {
                       AnimateHeader(hiding);
                   },
                   (o) =>
                   {
                       AnimateHeaderComplete(hiding);
                       if (onComplete != null)
                       {
                           onComplete();
                       }
                   });
            }
            else
            {
                AnimateHeader(hiding);
                AnimateHeaderComplete(hiding);
                if (onComplete != null)
                {
                    onComplete();
                }
            }
        }

        private void AnimateHeader(bool hiding)
        {
            TriggerSizeChanged();
        }

        /// <summary>
        /// The header is hidden only after the maximize finishes, and the maximized widget may then
        /// show its onboarding balloons.
        /// </summary>
        private void AnimateHeaderComplete(bool hiding)
        {
            if (hiding)
            {
                HeaderView.IsHidden = true;
                WidgetView wView = GetWidgetView(GetMaximizedWidget());
                if (wView != null)
                {
                    wView.ShowOnBoardingBalloons();
                }
            }
        }

        /// <summary>
        /// Every recorded change refreshes the undo and redo buttons and tells document listeners
        /// whether undo is possible.
        /// </summary>
        public void AddUndoRedoChange(ExecutionBlock undoAction, ExecutionBlock redoAction)
        {
            _undoRedo.AddUndoRedo(undoAction, redoAction);
            UpdateUndoRedoButtons();
        }

        private void Undo()
        {
            _undoRedo.Undo();
            UpdateUndoRedoButtons();
            RVAnalyticsUtility.Instance(ContextId).LogDashboardUndo();
        }

        private void Redo()
        {
            _undoRedo.Redo();
            UpdateUndoRedoButtons();
            RVAnalyticsUtility.Instance(ContextId).LogDashboardRedo();
        }
        
        private void UpdateUndoRedoButtons()
        {
            HeaderView.UpdateUndoRedoButtons(_undoRedo.CanUndo, _undoRedo.CanRedo);
            _documentDelegate.FireDashboardDocumentHasChanges(_undoRedo.CanUndo);
        }

        public bool HasConflictedDashboard()
        {
            return _errorStripe != null;
        }

        public void RefreshWidgets()
        {
            Refresh();
        }

        /// <summary>
        /// Reloads only scripting widgets; the index is looked up again by id before loading.
        /// </summary>
        public void UpdateScriptingWidgets()
        {
            int widgetCount = _dashboard.Widgets.Count;
            for (var i = 0; i < widgetCount; i++)
            {
                var w = (Widget)_dashboard.Widgets[i];
                var isScriptingWidget = DashboardModelUtils.IsScriptingWidget(w);
                if (isScriptingWidget)
                {
                    var widgetIndex = DashboardDocumentUtils.GetWidgetIndexById(_dashboard, w.Id);
                    if (widgetIndex >= 0)
                    {
                        LoadDataFromWidget(widgetIndex, false);
                    }
                }
            }
        }

        public bool HoverTooltipsEnabled()
        {
            return Delegate != null && Delegate.HoverTooltipsEnabled();
        }
        
        public bool CrosshairsEnabled()
        {
            return Delegate != null && Delegate.CrosshairsEnabled();
        }
        
        public bool CrossFilteringEnabled()
        {
            return Delegate != null && Delegate.CrossFilteringEnabled();
        }

        public bool ShowDescription()
        {
            return Delegate != null && Delegate.ShowDescription();
        }

        public MapImageryType GetMapImageryType()
        {
            if (Delegate != null)
            {
                return Delegate.GetMapImageryType();
            }
            return MapImageryType.Unset;
        }

        public string GetMapImageryProviderToken()
        {
            if (Delegate != null)
            {
                return Delegate.GetMapImageryProviderToken();
            }
            // Without a delegate the token is an empty string.
            return "";
        }

        public string GetMapImageryUrl()
        {
            if(Delegate != null)
            {
                return Delegate.GetMapImageryUrl();
            }
            return null;
        }

        public bool IsDashboardLinkingEditorEnabled()
        {
            return Delegate != null && Delegate.IsDashboardLinkingEditorEnabled();
        }

        public bool CanConfigureTileProvider()
        {
            return Delegate != null && Delegate.CanConfigureTileProvider();
        }

        public bool IsTileProviderConfigured()
        {
            return Delegate != null && Delegate.IsTileProviderConfigured();
        }

        public string GetTileProviderConfigurationMessage()
        {
            if (Delegate != null)
            {
                return Delegate.GetTileProviderConfigurationMessage();
            }
            return null;
        }

        public void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback)
        {
            if (Delegate != null)
            {
                Delegate.ConfigureTileProvider(view, popupPosition, callback);
            }
        }

        public Color GetColorForSeries(Widget widget, Color defaultColor, string fieldName, string categoryName)
        {
            if (Delegate != null)
            {
                return Delegate.GetColorForSeries(widget, defaultColor, fieldName, categoryName);
            }
            return defaultColor;
        }

        public void GetLinkedDashboard(string dashboardId, ObjectBlock callback)
        {
            if (Delegate != null)
            {
                Delegate.GetLinkedDashboard(dashboardId, callback);
            }
        }

        public void ReleaseLinkedDashboard(string dashboardId)
        {
            if (Delegate != null)
            {
                Delegate.ReleaseLinkedDashboard(dashboardId);
            }
        }

        public void ShowDashboardSelector(CPUI.CPView cell, ObjectBlock callback)
        {
            if (Delegate != null)
            {
                Delegate.ShowDashboardSelector(cell, callback);
            }
        }

        #region Add / Edit Widget

        /// <summary>
        /// With server-side data sources the view runs its own data source selector; otherwise the
        /// delegate handles adding.
        /// </summary>
        private void AddWidgetTriggered()
        {
            if (SdkUtility.ServerSideDataSourcesEnabled)
            {
                ShowDataSourceItemSelector();
            }
            else
            {
                if (Delegate != null)
                {
                    Delegate.AddWidgetTriggered();
                }
            }
        }

        /// <summary>
        /// The selected item comes back through CreateWidgetApi2, which registers its data source
        /// and creates the widget.
        /// </summary>
        public void ShowDataSourceItemSelector()
        {
            AddVisualizationRoutingHelper helper = new AddVisualizationRoutingHelper(
                this.ContextId, UIServiceLocator.Instance,
                this.Delegate.CanAddDataSources,
                CreateDataClientFactory(),
                (result) =>
                {
                    CreateWidgetApi2(result);
                }, this);
            helper.RouteToDataSourceSelector();
        }

        /// <summary>
        /// True from DoCreateWidget until FinishWidgetCreation, including while the user can still
        /// cancel the progress.
        /// </summary>
        public bool IsCreatingWidget
        {
            get;
            private set;
        }

        private void FinishWidgetCreation()
        {
            IsCreatingWidget = false;
            ProgressHelper.HideProgress(this, false);
        }

        /// <summary>
        /// This path adds the selection's data sources with a uniqueness check, while
        /// CreateWidgetApi2 adds only the selected data source by id and provider.
        /// </summary>
        [Obsolete("New code should use CreateWidgetApi2")]
        public void CreateWidget(SelectedDataSourceItemInfo dsiInfo)
        {
            DashboardHelper.AddDataSourcesInSelectionWithUniquenessCheck(_dashboard, dsiInfo);
            DoCreateWidget(dsiInfo.DataSourceItem, dsiInfo.DataSource, dsiInfo.DataSpec, dsiInfo.Expiration, dsiInfo.HasPreLoadSupport);
        }

        private void CreateWidgetApi2(SelectedDataSourceItemInfo result)
        {
            _dashboard.AddDataSource(result.DataSource.Id, result.DataSource.Provider);
            DoCreateWidget(result.DataSourceItem, result.DataSource, result.DataSpec, result.Expiration, result.HasPreLoadSupport);
        }

        /// <summary>
        /// Asks the data client to create a widget for the chosen item, applies default
        /// visualization settings and, when supported, preloads data before opening the editor. A
        /// cancel in the progress cancels the task and every callback checks the task before
        /// continuing.
        /// </summary>
        private void DoCreateWidget(BaseDataSourceItem dataSourceItem, BaseDataSource dataSourceWProviderKey, TabularDataSpec dataSpec, int expiration, bool hasPreLoadSupport)
        {
            IsCreatingWidget = true;

            // The callbacks capture this variable. If the data client calls back before
            // CreateWidget returns, task is still null and the checks treat it as not cancelled.
            TaskHandle task = new TaskHandle();
            string k = EMLocalizationKeys.Loading;

            // Show a more prominent loading message for datasources that may takle a long time to load, like prism datasources
            if (dataSourceItem.Properties.ContainsKey(EngineConstants.LongLoadTimePropertyName) && dataSourceItem.Properties.GetBoolValue(EngineConstants.LongLoadTimePropertyName))
            {
                k = EMLocalizationKeys.LoadingMayTakeTime;
            }

            ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(k), () =>
            {
                FinishWidgetCreation();
                if (task != null)
                {
                    task.Cancel();
                }
            }, true, true);

            // Hides progress and shows the error in an alert; used for both the create and the
            // preload request.
            DataLayerErrorBlock errorBlock = (error) =>
            {
                IsCreatingWidget = false;
                FinishWidgetCreation();
                CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), error.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
            };

            task = this.CreateDataClientFactory().DataClient(dataSourceWProviderKey).CreateWidget(this._dashboard, dataSourceItem, dataSpec, expiration, (w) =>
            {
                if (task == null || !task.IsCancelled)
                {

                    Widget createdWidget = (Widget)w;
                    // A non-empty default custom visualization wins over the default visualization
                    // type; resource widgets always get image settings.
                    VisualizationType type = DefaultCustomVisualization != null && DefaultCustomVisualization != "" ? VisualizationType.JSExtension : DefaultVisualization;
                    createdWidget.VisualizationSettings = (createdWidget.DataSpec is ResourceDataSpec) ? VisualizationHelper.CreateSettings(VisualizationType.Image) : VisualizationHelper.CreateSettings(type, DefaultCustomVisualization, GetChartTypeConfigurations(type, DefaultCustomVisualization));

                    // The visualization data spec is derived from the created widget before the
                    // date filter check, which inspects its bindings.
                    createdWidget.VisualizationDataSpec = DataSpevelviDex.CreateVisualizationDataSpec(this.ContextId, createdWidget);
                    CreateDateFilterIfNeeded(createdWidget);

                    DataLayerSuccessBlock finishBlock = () =>
                    {
                        FinishWidgetCreation();
                        if (task == null || !task.IsCancelled)
                        {
                            NotifyWidgetCreated(createdWidget);
                        }
                    };

                    if (hasPreLoadSupport)
                    {
                        if (task == null || !task.IsCancelled)
                        {

                            WidgetWrapper wrapper = new WidgetWrapper(this.ContextId, createdWidget, this._dashboard);
                            VisualizationHelper.ApplyConfigurableSettingsToVisualization(wrapper);
                            DataClientFactory.DataClient(wrapper).PreLoadDataForWidget(wrapper, finishBlock, errorBlock);
                        }
                        else
                        {
                            FinishWidgetCreation();
                        }
                    }
                    else
                    {
                        finishBlock();
                    }
                }
                else
                {
                    FinishWidgetCreation();
                }
            }, errorBlock);
        }

        /// <summary>
        /// Adds the main date filter only when the dashboard has none and the new widget has at
        /// least two date bindings; the filters bar is then rebuilt and refreshed.
        /// </summary>
        private void CreateDateFilterIfNeeded(Widget newWidget)
        {
            // There should be no main date filter for this dashboard
            if (DashboardDocumentUtils.GetGlobalFilter(_dashboard, DateGlobalFilter.MainDateGlobalFilterId) != null)
            {
                return;
            }
            if (newWidget.DataSpec.Bindings != null)
            {
                DateGlobalFilter dateFilter = new DateGlobalFilter();
                dateFilter.Id = DateGlobalFilter.MainDateGlobalFilterId;
                dateFilter.RuleType = DashboardDateRuleType.LastUnit;
                dateFilter.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilter);

                Binding binding1 = FiltersUtility.GetBinding(newWidget, dateFilter);
                Binding binding2 = FiltersUtility.Utility(ContextId).GetSecondBinding(newWidget, dateFilter);

                // No DateGlobalFilter should be created if the Widget only has one Date or DateTime Binding
                if (binding1 != null && binding2 != null)
                {
                    DashboardDocumentUtils.AddGlobalFilter(_dashboard, dateFilter);
                    _globalFiltersGrid.SetDashboard(_dashboard, true);
                    _globalFiltersGrid.Refresh();
                }
            }
        }

        /// <summary>
        /// Ends the editing session for backup purposes: deletes the backup, clears the editing id
        /// and widget, and updates the URL.
        /// </summary>
        private void RemoveVisualizationFromStorage()
        {
            DeleteVisualizationBackup(_edittingWidgetId);
            _edittingWidgetId = null;
            _edittingWidget = null;
            if (NavigationDelegate != null)
            {
                NavigationDelegate.UpdateUrl();
            }
        }

        /// <summary>
        /// Subclasses can override how a created widget reaches the editor; this version passes no
        /// catalog metadata.
        /// </summary>
        protected virtual void NotifyWidgetCreated(Widget w)
        {
            ProgressHelper.ShowProgress(this);
            InternalNotifyWidgetCreated(w, null);
        }

        public IDataClientFactory CreateDataClientFactory()
        {
            return new DataClientFactoryWrapper(new DataClientFactoryImpl(this.ContextId), Delegate);
        }

        /// <summary>
        /// Opens the editor for a new widget unless the delegate cancels. Saving appends the widget
        /// at the index captured when the editor opened, swaps in updated data sources when there
        /// are any and records an undo entry; closing tells the delegate whether it was saved.
        /// </summary>
        protected void InternalNotifyWidgetCreated(Widget w, ICatalogItemMetadata itemMetadata)
        {
            ProgressHelper.HideProgress(this, false);

            WidgetEditorOpeningAction actionDef = Delegate.WidgetEditorOpening(true, w);
            if (actionDef != null && actionDef.Cancel)
            {
                return;
            }
            Delegate.WidgetEditorOpened(true, w);
            // The index is taken before the editor opens, so the widget is added at what was then
            // the end of the list.
            int widgetIndex = _widgets.Count;

            WidgetWrapper widget = new WidgetWrapper(this.ContextId, w, _dashboard);
            VisualizationHelper.ApplyConfigurableSettingsToVisualization(widget);
            widget.ItemMetadata = itemMetadata;
            widget.ShowChangeDataSource = Delegate != null && Delegate.ShowChangeDataSource();
            WidgetPutInEditMode(w);
            WidgetWrapper updatedWidgetWrapper = null;

            RPDashboardEditorView dashboardEditorView = new RPDashboardEditorView(CreateDataClientFactory(), this.ContextId, null, widget, this, _dashboard.DataSources, HasConflictedDashboard(), (updatedWidgetObject) =>
            {
                updatedWidgetWrapper = (WidgetWrapper)updatedWidgetObject;
                CPList origDataSources = null;
                RemoveVisualizationFromStorage();
                WidgetWrapper updatedWidget = (WidgetWrapper)updatedWidgetObject;
                if (updatedWidget.UpdatedDataSources != null)
                {
                    // The previous data sources are copied so the undo can put them back.
                    origDataSources = ArrayUtility.CopyCPList(_dashboard.DataSources);
                    _dashboard.DataSources = updatedWidget.UpdatedDataSources;
                }
                AddCreatedWidgetToDashboard(updatedWidget, widgetIndex);
                RVAnalyticsUtility.Instance(this.ContextId).LogCreatedWidget(VisualizationHelper.UniqueIdentifier(updatedWidget.WidgetType));
                RVAnalyticsUtility.Instance(this.ContextId).LogAddedWidget();
                AddUndoRedoChange(() =>
                {
                    if (origDataSources != null)
                    {
                        _dashboard.DataSources = origDataSources;
                    }
                    DeleteWidgetFromDashboard(updatedWidget.Widget);
                }, () =>
                {
                    if (updatedWidget.UpdatedDataSources != null)
                    {
                        _dashboard.DataSources = updatedWidget.UpdatedDataSources;
                    }
                    AddCreatedWidgetToDashboard(updatedWidget, widgetIndex);
                });
            }, (() =>
            {
                return Delegate.WidgetEditorClosing(true, widget.Widget);
            }), (saved) =>
            {
                RemoveVisualizationFromStorage();
                CloseWidgetEditorView();
                // An unsaved close of a dashboard that was created from a file closes the whole
                // dashboard view.
                if (!saved && Delegate.CreatedFromFile())
                {
                    Delegate.CloseDashboardView();
                }
                else
                {
                    Delegate.WidgetEditorClosed(true, updatedWidgetWrapper != null ? updatedWidgetWrapper.Widget : widget.Widget, saved);
                }
            });

            ShowWidgetEditorView(this, dashboardEditorView);
        }

        /// <summary>
        /// Finds the first widget with the same id; returns -1 when there is none.
        /// </summary>
        protected int GetWidgetIndex(Widget widget)
        {
            int count = _dashboard.Widgets.Count;
            int widgetIndex = -1;
            for (int i = 0; i < count; i++)
            {
                if (((Widget)_dashboard.Widgets[i]).Id.Equals(widget.Id))
                {
                    widgetIndex = i;
                    break;
                }
            }

            return widgetIndex;
        }

        /// <summary>
        /// Ends any editor session, minimizes first if a widget is maximized and deletes the
        /// widget; undo reinserts it at its old index.
        /// </summary>
        public void WidgetDeleted(Widget w)
        {
            WidgetPutInEditMode(null);
            int widgetIndex = GetWidgetIndex(w);
            if (widgetIndex == -1)
            {
                return;
            }
            if (_isMaximized)
            {
                Minimize();
            }
            DeleteWidgetFromDashboard(w);
            RVAnalyticsUtility.Instance(ContextId).LogRemovedWidget();
            AddUndoRedoChange(() =>
            {
                AddWidgetToDashboard(w, widgetIndex);
            }, () =>
            {
                DeleteWidgetFromDashboard(w);
            });
        }

        /// <summary>
        /// Clones the wrapper, gives the widget a new id, resets paging to the first item and
        /// appends it with an undo entry.
        /// </summary>
        public void WidgetDuplicated(Widget w)
        {
            int widgetIndex = GetWidgetIndex(w);
            WidgetWrapper originalWrapper = (WidgetWrapper)_widgets[widgetIndex];
            WidgetWrapper newWrapper = originalWrapper.Clone();
            newWrapper.Widget.Id = NativeStringUtility.GenerateUID();
            if (newWrapper.PagingEnabled)
            {
                newWrapper.PagingStartIndex = 0;
            }
            int newWidgetIndex = _widgets.Count;
            AddCreatedWidgetToDashboard(newWrapper, newWidgetIndex);
            AddUndoRedoChange(() =>
            {
                DeleteWidgetFromDashboard(newWrapper.Widget);
            }, () =>
            {
                AddCreatedWidgetToDashboard(newWrapper, newWidgetIndex);
            });
            RVAnalyticsUtility.Instance(ContextId).LogDuplicatedWidget();
        }

        public void ExportWidgetToDocument(Widget w)
        {
            
        }

        /// <summary>
        /// Appends a widget built outside the widget editor, such as a text box, with an undo
        /// entry.
        /// </summary>
        private void AddWidget(Widget w)
        {
            int widgetIndex = _widgets.Count;
            AddWidgetToDashboard(w, widgetIndex);
            AddUndoRedoChange(() =>
            {
                DeleteWidgetFromDashboard(w);
            }, () =>
            {
                AddWidgetToDashboard(w, widgetIndex);
            });
        }

        /// <summary>
        /// The argument is the widget before the change, while the dashboard already holds the
        /// updated one at that index; undo and redo swap between the two.
        /// </summary>
        public void WidgetTitleChanged(Widget oldWidget)
        {
            WidgetPutInEditMode(null);
            int index = GetWidgetIndex(oldWidget);
            if (index != -1)
            {
                Widget updatedWidget = (Widget)_dashboard.Widgets[index];
                AddUndoRedoChange(() =>
                {
                    ReplaceWidget(oldWidget, index);
                }, () =>
                {
                    ReplaceWidget(updatedWidget, index);
                });
                NotifyWidgetUpdated(updatedWidget);
            }
        }

        /// <summary>
        /// Stores the widget JSON and the JSON of its data sources in the internal clipboard so
        /// PasteWidget can re-create them in any dashboard. Old data source entries are removed
        /// first so they do not mix with this copy.
        /// </summary>
        public void WidgetCopied(Widget w)
        {
            Widget clonedWidget = (Widget)w.Clone();

            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE_ADDITIONAL_TABLES);
            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE_PROVIDER);
            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE_RESOURCE);
            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE);

            InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET, clonedWidget.ToJson());

            if (VisualizationHelper.ResolveType(clonedWidget.VisualizationSettings) != VisualizationType.TextBox)
            {
                BaseDataSourceItem dataSourceItem = w.DataSpec.DataSourceItem;
                BaseDataSource dataSourceWithProviderKey = RPDatasourceHelper.FindDataSourceById(_dashboard, dataSourceItem.DataSourceId);
                if (dataSourceWithProviderKey != null)
                {
                    InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE, dataSourceWithProviderKey.ToJson());
                }
                if (dataSourceItem.ResourceItem != null)
                {
                    BaseDataSource resourceDataSource = RPDatasourceHelper.FindDataSourceById(_dashboard, dataSourceItem.ResourceItem.DataSourceId);
                    if (resourceDataSource != null)
                    {
                        InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_RESOURCE, resourceDataSource.ToJson());
                    }
                }
                else
                {
                    // Without a resource item, the provider key is stored with a null value.
                    InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_PROVIDER, null);
                }
            }

            // Data sources of additional tables are stored as a list, each followed by its
            // resource data source when one exists.
            if (w.DataSpec is TabularDataSpec)
            {
                var dataSpec = (TabularDataSpec)w.DataSpec;
                if (dataSpec.AdditionalTables != null)
                {
                    CPList additionalTablesForCopy = new CPList();
                    for (int i = 0; i < dataSpec.AdditionalTables.Count; i++)
                    {
                        BaseDataSourceItem dataSourceItem = dataSpec.AdditionalTables[i].DataSpec.DataSourceItem;
                        BaseDataSource dataSourceWithProviderKey = RPDatasourceHelper.FindDataSourceById(_dashboard, dataSourceItem.DataSourceId);
                        if (dataSourceWithProviderKey != null)
                        {
                            additionalTablesForCopy.Add(dataSourceWithProviderKey.ToJson());
                        }
                        if (dataSourceItem.ResourceItem != null)
                        {
                            BaseDataSource resourceDataSource = RPDatasourceHelper.FindDataSourceById(_dashboard, dataSourceItem.ResourceItem.DataSourceId);
                            if (resourceDataSource != null)
                            {
                                additionalTablesForCopy.Add(resourceDataSource.ToJson());
                            }
                        }
                    }
                    InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_ADDITIONAL_TABLES, additionalTablesForCopy);
                }
            }
            if (!_isMaximized)
            {
                HeaderView.ShowOverflowTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PasteToolTip), 3);
            }
            RVAnalyticsUtility.Instance(ContextId).LogCopiedWidget();
        }

        /// <summary>
        /// Re-creates the copied widget with a new id, adds any data sources the dashboard lacks,
        /// appends it, adds the date filter when needed and reloads the whole dashboard. The undo
        /// removes the widget but leaves the added data sources.
        /// </summary>
        public void PasteWidget()
        {
            Widget pastedWidget = (Widget)Widget.FromJson((Dictionary<string, object>)InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET));
            pastedWidget.Id = NativeStringUtility.GenerateUID();

            if (VisualizationHelper.ResolveType(pastedWidget.VisualizationSettings) != VisualizationType.TextBox)
            {
                // Data sources are matched by id, so a dashboard that already has the source keeps
                // its own copy.
                if (DashboardDocumentUtils.GetDataSource(_dashboard.DataSources, pastedWidget.DataSpec.DataSourceItem.DataSourceId) == null)
                {
                    BaseDataSource dataSource = BaseDataSource.FromJson((Dictionary<string, object>)InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE));
                    DashboardHelper.AddDataSource(_dashboard, dataSource);
                }

                if (pastedWidget.DataSpec.DataSourceItem.ResourceItem != null
                    && DashboardDocumentUtils.GetDataSource(_dashboard.DataSources, pastedWidget.DataSpec.DataSourceItem.ResourceItem.DataSourceId) == null)
                {
                    BaseDataSource dataSource = BaseDataSource.FromJson((Dictionary<string, object>)InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_RESOURCE));
                    DashboardHelper.AddDataSource(_dashboard, dataSource);
                }
            }

            CPList pastedWidgetAdditionalTablesDS = InternalClipboard.Instance.GetListValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_ADDITIONAL_TABLES);
            if (pastedWidgetAdditionalTablesDS != null)
            {
                for (int i = 0; i < pastedWidgetAdditionalTablesDS.Count; i++)
                {
                    BaseDataSource dataSource = BaseDataSource.FromJson((Dictionary<string, object>)pastedWidgetAdditionalTablesDS[i]);
                    if (DashboardDocumentUtils.GetDataSource(_dashboard.DataSources, dataSource.Id) == null)
                    {
                        DashboardHelper.AddDataSource(_dashboard, dataSource);
                    }
                }
            }

            int widgetIndex = _widgets.Count;
            WidgetWrapper wrapper = new WidgetWrapper(ContextId, pastedWidget, _dashboard);
            AddCreatedWidgetToDashboard(wrapper, widgetIndex);
            if(pastedWidget.DataSpec is TabularDataSpec)
            {
                CreateDateFilterIfNeeded(pastedWidget); 
            }
            Refresh();
            AddUndoRedoChange(() =>
            {
                DeleteWidgetFromDashboard(pastedWidget);
            }, () =>
            {
                AddWidgetToDashboard(pastedWidget, widgetIndex);
            });
            RVAnalyticsUtility.Instance(ContextId).LogPastedWidget();
        }

        /// <summary>
        /// Puts the widget into both the dashboard and its wrapper at the index, then redraws and
        /// notifies listeners; -1 does nothing.
        /// </summary>
        private void ReplaceWidget(Widget widget, int index)
        {
            if (index != -1)
            {
                _dashboard.ReplaceWidgetAt(index, widget);
                ((WidgetWrapper)_widgets[index]).Widget = widget;
                WidgetView widgetView = GetWidgetView(widget);
                if (widgetView != null)
                {
                    widgetView.Refresh(false);
                }
                NotifyWidgetUpdated(widget);
            }
        }

        private void AddWidgetToDashboard(Widget w, int index)
        {
            WidgetWrapper wrapper = new WidgetWrapper(ContextId, w, _dashboard);
            AddWidgetToDashboardHelper(wrapper, index);
        }

        /// <summary>
        /// A paged wrapper is copied into a fresh wrapper with the same paging state so the new
        /// widget keeps its page; others are wrapped anew from the widget.
        /// </summary>
        private void AddCreatedWidgetToDashboard(WidgetWrapper wrapper, int index)
        {
            if (!wrapper.PagingEnabled)
            {
                AddWidgetToDashboard(wrapper.Widget, index);
            }
            else
            {
                WidgetWrapper newWrapper = new WidgetWrapper(ContextId, wrapper.Widget, _dashboard);
                newWrapper.PagingCurrentPage = wrapper.PagingCurrentPage;
                newWrapper.PagingEnabled = wrapper.PagingEnabled;
                newWrapper.PagingEndIndex = wrapper.PagingEndIndex;
                newWrapper.PagingIsNavigating = wrapper.PagingIsNavigating;
                newWrapper.PagingPageSize = wrapper.PagingPageSize;
                newWrapper.PagingStartIndex = wrapper.PagingStartIndex;
                newWrapper.PagingTotalItems = wrapper.PagingTotalItems;
                newWrapper.PagingTotalPages = wrapper.PagingTotalPages;
                AddWidgetToDashboardHelper(newWrapper, index);
            }
        }

        /// <summary>
        /// Inserts into the dashboard and the wrapper list at the same index, starts loading its
        /// data, rebuilds the layout and notifies listeners.
        /// </summary>
        private void AddWidgetToDashboardHelper(WidgetWrapper wrapper, int index)
        {
            HideEmptyState();
            _dashboard.InsertWidget(index, wrapper.Widget);
            _widgets.Insert(index, wrapper);
            GetDataForWidget(wrapper.Widget, wrapper.PagingEnabled, false);
            _flowLayout.Reset(false);
            _flowLayout.Refresh(false);
            TriggerSizeChanged();
            NotifyWidgetAdded(wrapper.Widget, index);
        }

        /// <summary>
        /// Finds the widget by id, removes it from both lists and rebuilds the layout; when the
        /// last widget goes, a layout pass lets the background watermark return.
        /// </summary>
        private void DeleteWidgetFromDashboard(Widget w)
        {
            int widgetIndex = GetWidgetIndex(w);
            if (widgetIndex == -1)
            {
                return;
            }
            _dashboard.RemoveWidgetAt(widgetIndex);
            _widgets.RemoveAt(widgetIndex);
            _flowLayout.Reset(false);
            if (_widgets.Count == 0)
            {
                TriggerSizeChanged();
            }
            NotifyWidgetDeleted(widgetIndex);
        }

        /// <summary>
        /// Moves the widget's data source, or its resource's data source when there is a resource
        /// item, from the valid to the missing list; sources not in the valid list stay where they
        /// are.
        /// </summary>
        private void RemoveValidDatasource(Widget widget)
        {
            if (widget.DataSpec != null)
            {
                var dsId = widget.DataSpec.DataSourceItem.DataSourceId;
                if (widget.DataSpec.DataSourceItem.ResourceItem != null)
                {
                    dsId = widget.DataSpec.DataSourceItem.ResourceItem.DataSourceId;
                }
                for (var i = 0; i < _dashboard.DataSources.Count; i++)
                {
                    var ds = (BaseDataSource)_dashboard.DataSources[i];
                    if (ds.Id == dsId)
                    {
                        if (_validDatasources != null && _validDatasources.Contains(ds))
                        {
                            _validDatasources.Remove(ds);
                            _missingDatasources.Add(ds);
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Only the resource item is checked: its data source must be in the missing list and the
        /// item must have no public link id.
        /// </summary>
        private string GetOAuthDsUnavailableForDatasourceItem(BaseDataSourceItem dbItem)
        {
            if (dbItem != null)
            {
                if (dbItem.ResourceItem != null)
                {
                    for (int i = 0; i < _missingDatasources.Count; i++)
                    {
                        if (((BaseDataSource)_missingDatasources[i]).Id.Equals(dbItem.ResourceItem.DataSourceId)
                            && !dbItem.ResourceItem.Properties.ContainsKey(EngineConstants.PublicLinkId))
                        {
                            return dbItem.ResourceItem.DataSourceId;
                        }
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Checks the main data source item and then each additional table; the first missing id
        /// found is returned.
        /// </summary>
        private string GetUnavailableOAuthDsForWidget(Widget widget)
        {
            if (_missingDatasources != null && _missingDatasources.Count > 0)
            {
                string dsId = GetOAuthDsUnavailableForDatasourceItem(widget.DataSpec?.DataSourceItem);
                if (dsId != null)
                {
                    return dsId;
                }
                if (widget.DataSpec is TabularDataSpec)
                {
                    TabularDataSpec tabularSpec = (TabularDataSpec)widget.DataSpec;
                    for (int i = 0; i < tabularSpec.AdditionalTables.Count; i++)
                    {
                        AdditionalTable addTable = tabularSpec.AdditionalTables[i];
                        dsId = GetOAuthDsUnavailableForDatasourceItem(addTable.DataSpec.DataSourceItem);
                        if (dsId != null)
                        {
                            return dsId;
                        }
                    }
                }
            }
            return null;
        }
        #endregion

        public void WidgetViewTriggeredExportImage(WidgetView widgetView, BitmapSource image, string title, double width, double height)
        {
            if (Delegate != null)
            {
                Delegate.ViewTriggeredExportImage(widgetView, image, title, width, height);
            }
        }


        /// <summary>
        /// Replaces any current stripe, starts the new one just above the top edge and lets the
        /// next layout pass slide it into place, animated when asked.
        /// </summary>
        public void AddErrorStripe(RPErrorStripe errorStripe, bool animate)
        {
            if (_errorStripe != null)
            {
                RemoveSubview(_errorStripe);
                _errorStripe = null;
            }
            _errorStripe = errorStripe;
            AddSubview(_errorStripe);
            MeasureView(_errorStripe, 0, -CurrentTheme.MediumHitSize, CurrentWidth, CurrentTheme.MediumHitSize);
            if (animate)
            {
                Animate(CurrentTheme.AnimationDuration, () =>
                {
                    TriggerSizeChanged();
                }, null);
            }
            else
            {
                TriggerSizeChanged();
            }
        }

        #region Delegate retrieval methods

        public bool ShowExportImage()
        {
            return Delegate != null && Delegate.ShowExportImage();
        }

        public bool ShowExportToExcel()
        {
            return Delegate != null && Delegate.ShowExportToExcel();
        }

        public bool ShowExportToPowerPoint()
        {
            return Delegate != null && Delegate.ShowExportToPowerPoint();
        }

        public bool ShowExportToPDF()
        {
            return Delegate != null && Delegate.ShowExportToPDF();
        }

        /// <summary>
        /// Global filters default to shown when there is no delegate.
        /// </summary>
        public bool ShowGlobalFilters()
        {
            return Delegate == null || Delegate.ShowGlobalFilters();
        }

        public bool CanEdit()
        {
            return Delegate != null && Delegate.CanDashboardViewEditDashboard();
        }

        public bool CanCopy()
        {
            return Delegate != null && Delegate.CanCopyVisualization();
        }

        public bool CanDuplicate()
        {
            return Delegate != null && Delegate.CanDuplicateVisualization();
        }

        public bool CanDeleteWidget()
        {
            return Delegate != null && Delegate.CanDeleteVisualization();
        }

        public bool CanExportWidgetToDocument()
        {
            return Delegate != null && Delegate.CanExportVisualizationToDocument();
        }

        public bool CanSaveAs()
        {
            return Delegate != null && Delegate.CanSaveAs();
        }

        public bool ShowMenu()
        {
            return Delegate != null && Delegate.ShowMenu();
        }

        public bool ShowChangeTheme()
        {
            return Delegate != null && Delegate.ShowChangeTheme();
        }

        public bool ShowChangeVisualization()
        {
            return Delegate != null && Delegate.ShowChangeVisualization();
        }

        public bool ShowStatisticalFunctions()
        {
            return Delegate != null && Delegate.ShowStatisticalFunctions();
        }

        public bool CanAddCalculatedFields()
        {
            return Delegate != null && Delegate.CanAddCalculatedFields();
        }

        public bool CanAddPostCalculatedFields()
        {
            return Delegate != null && Delegate.CanAddPostCalculatedFields();
        }

        public bool ShowDataBlending()
        {
            return Delegate != null && Delegate.ShowDataBlending();
        }

        public bool ShowMachineLearningModelsIntegration()
        {
            return Delegate != null && Delegate.ShowMachineLearningModelsIntegration();
        }

        public bool IsMinimizeEnabled()
        {
            return Delegate != null && Delegate.IsMinimizeEnabled();
        }

        public bool ShowRefresh()
        {
            return Delegate != null && Delegate.ShowRefresh();
        }

        public bool ShowDashboardHeader()
        {
            return Delegate != null && Delegate.ShowDashboardHeader();
        }

        public bool ShowInteractions()
        {
            return Delegate != null && Delegate.ShowInteractions();
        }

        /// <summary>
        /// Without configured chart types every type reports disabled.
        /// </summary>
        public bool IsVisualizationTypeEnabled(string uniqueIdentifier)
        {
            if (_chartTypes == null || _chartTypes.Count == 0)
            {
                return false;
            }
            return _chartTypes.ContainsKey(uniqueIdentifier);
        }

        public CPList GetCustomVisualizationTypes()
        {
            return _customVisualizationTypes;
        }

        public CPDictionary GetChartTypeConfigurations()
        {
            return _chartTypes;
        }

        /// <summary>
        /// Custom JS extensions are found by title among the custom types; other types are found by
        /// their unique identifier.
        /// </summary>
        public RPChartTypeConfiguration GetChartTypeConfigurations(VisualizationType vizType, string title)
        {
            if (vizType == VisualizationType.JSExtension && title != null && title != "")
            {
                if (_customVisualizationTypes == null)
                {
                    return null;
                }
                for (int i = 0; i < _customVisualizationTypes.Count; i++)
                {
                    RPChartTypeConfiguration custVis = (RPChartTypeConfiguration)_customVisualizationTypes[i];
                    if (custVis.Title == title)
                    {
                        return custVis;
                    }
                }
                return null;
            }
            string key = VisualizationHelper.UniqueIdentifier(vizType);
            return _chartTypes != null && _chartTypes.ContainsKey(key) ? (RPChartTypeConfiguration)_chartTypes[key] : null;
        }

        public bool ShowChangeDataSource()
        {
            return Delegate.ShowChangeDataSource();
        }

        public bool ShowEditDataSource()
        {
            return Delegate.ShowEditDataSource();
        }

        public bool CanAddDashboardFilter()
        {
            return Delegate.CanAddDashboardFilter();
        }

        public bool CanAddDateFilter()
        {
            return Delegate.CanAddDateFilter();
        }

        public bool CanConfigureDataSource(string provider)
        {
            if (Delegate == null)
            {
                return false;
            }
            return Delegate.CanConfigureDataSource(provider);
        }

        /// <summary>
        /// Without a delegate, previewing data in the editor defaults to enabled.
        /// </summary>
        public bool IsPreviewDataInEditorEnabled()
        {
            if (Delegate == null)
            {
                return true;
            }
            return Delegate.IsPreviewDataInEditorEnabled();
        }

        public CPList GetCustomVisualizations()
        {
            if (Delegate != null)
            {
                return Delegate.GetCustomVisualizations();
            }
            return null;
        }

        public void UpdateCustomVisualizations(CPList jsonCustomVisualizations)
        {
            if (Delegate != null)
            {
                Delegate.UpdateCustomVisualizations(jsonCustomVisualizations);
            }
        }

        public bool CanCustomizeWidgetBackgroundColor()
        {
            return Delegate != null && Delegate.CanCustomizeWidgetBackgroundColor();
        }

        /// <summary>
        /// Tells every widget view on screen that an access request was sent.
        /// </summary>
        public void RequestAccessSent()
        {
            for (int i = 0; i < this._widgets.Count; i++)
            {
                WidgetWrapper wrapper = (WidgetWrapper)this._widgets[i];
                FlowLayoutItemView itemView = this._flowLayout.GetFlowLayoutItem(wrapper.Widget.Id);
                if (itemView != null && itemView is WidgetView)
                {
                    ((WidgetView)itemView).RequestAccessSent();
                }
            }
        }

        public WidgetEditorOpeningAction WidgetEditorOpening(bool isNewWidget, Widget widget)
        {
            return Delegate.WidgetEditorOpening(isNewWidget, widget);
        }

        public void WidgetEditorOpened(bool isNewWidget, Widget widget)
        {
            Delegate.WidgetEditorOpened(isNewWidget, widget);
        }

        public WidgetEditorClosingAction WidgetEditorClosing(bool isNewWidget, Widget widget)
        {
            return Delegate.WidgetEditorClosing(isNewWidget, widget);
        }

        public void WidgetEditorClosed(bool isNewWidget, Widget widget, bool saved)
        {
            Delegate.WidgetEditorClosed(isNewWidget, widget, saved);
        }

        public void GlobalFilterAdded(GlobalFilter filter, int index)
        {
            _documentDelegate.FireGlobalFilterAdded(filter, index);
        }

        public void GlobalFilterDeleted(GlobalFilter filter, int index)
        {
            _documentDelegate.FireGlobalFilterDeleted(filter, index);
        }

        public void GlobalFilterUpdated(GlobalFilter filter, int index)
        {
            _documentDelegate.FireGlobalFilterUpdated(filter, index);
        }

        #endregion

        #region Insets

        protected override bool SupportsInsets
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Inset changes only need a new layout pass.
        /// </summary>
        protected  override void ViewInsetsChanged()
        {
            base.ViewInsetsChanged();
            this.TriggerSizeChanged();
        }

        #endregion

        #region Capturing

        /// <summary>
        /// For internal exports the readiness work still runs but success is not called; otherwise
        /// the view is captured once ready.
        /// </summary>
        private void CaptureWhenReady(bool internalexport, ObjectBlock success)
        {
            PrepareForCapture(internalexport, () =>
            {
                if (!internalexport)
                {
                    this.Capture(success);
                }
            });
        }

        public void PrepareForCapture(ExecutionBlock callback)
        {
            PrepareForCapture(false, callback);
        }

        /// <summary>
        /// Flushes every widget view that has data and is ready, then, after 0.25 seconds for
        /// internal exports or at once otherwise, starts polling for readiness.
        /// </summary>
        private void PrepareForCapture(bool isInternalExport, ExecutionBlock callback)
        {
            _timerSupport.RunLaterOnMainThread(0.0, () =>
            {
                for (int i = 0; i < _widgets.Count; i++)
                {
                    WidgetWrapper wrapper = (WidgetWrapper)_widgets[i];
                    WidgetView widgetView = GetWidgetView(((WidgetWrapper)_widgets[i]).Widget);
                    if (widgetView != null && wrapper.Data != null && widgetView.IsVisualizationReadyToRender())
                    {
                        widgetView.FlushViz();
                    }
                }

                double delay = isInternalExport ? 0.25 : 0.0;

                _timerSupport.RunLaterOnMainThread(delay, () =>
                {
                    this.DetectReadyToCapture(callback, 0);
                });
            });
        }

        /// <summary>
        /// Polls every 0.2 seconds until every widget view is ready or more than 100 retries, about
        /// 20 seconds, have passed. If it had to retry, it flushes widgets with data again and
        /// waits one second before calling back.
        /// </summary>
        private void DetectReadyToCapture(ExecutionBlock callback, int retryCount)
        {
            bool allReady = true;
            for (int i = 0; i < _widgets.Count; i++)
            {
                WidgetView widgetView = GetWidgetView(((WidgetWrapper)_widgets[i]).Widget);
                if (widgetView != null && !widgetView.IsVisualizationReadyToRender())
                {
                    allReady = false;
                    break;
                }
            }
            if (allReady || retryCount > 100)
            {
                if (!allReady)
                {
                    LoggerFactory.Instance.GetLogger().Info("Waited 20 seconds for all widgets to become ready. Capturing as is.");
                }

                //Hack - if not all widgets are ready, retry again to flush the viz if it was not done the first time around
                if (retryCount > 0)
                {
                    for (int i = 0; i < _widgets.Count; i++)
                    {
                        WidgetWrapper wrapper = (WidgetWrapper)_widgets[i];
                        WidgetView widgetView = GetWidgetView(wrapper.Widget);
                        if (widgetView != null && wrapper.Data != null)
                        {
                            widgetView.FlushViz();
                        }
                    }
                }

                _timerSupport.RunLaterOnMainThread(retryCount > 0 ? 1.0 : 0.0, callback);
            }
            else
            {
                _timerSupport.RunLaterOnMainThread(0.2, () =>
                {
                    this.DetectReadyToCapture(callback, retryCount + 1);
                });
            }
        }

        #endregion

        /// <summary>
        /// Maximizing defaults to allowed without a delegate.
        /// </summary>
        public bool CanMaximizeVisualization()
        {
            return Delegate == null ||Delegate.CanMaximizeVisualization();
        }

        #region View Model

        private string DashboardViewModel_DashboardTitle
        {
            get { return _dashboard.Title; }
        }

        /// <summary>
        /// Every title change refreshes the header and notifies document listeners.
        /// </summary>
        private void SetDashboardTitle(String title)
        {
            _dashboard.Title = title;
            View_RefreshTitle();
            _documentDelegate.FireTitleUpdated(title);
        }

        public void DashboardViewModel_Internal_SetDashboardTitle(String title)
        {
            SetDashboardTitle(title);
        }

        private String DashboardViewModel_DashboardDescription
        {
            get
            {
                return _dashboard.DescriptionText;
            }
        }

        public void DashboardViewModel_Internal_SetDashboardTitleAndDescription(String title, String description)
        {
            _dashboard.DescriptionText = description;
            SetDashboardTitle(title);
        }

        /// <summary>
        /// Applies the new title and description and records an undo entry that swaps both back.
        /// </summary>
        private void DashboardViewModel_DashboardTitleChanged(string title, string description)
        {
            string oldTitle = _dashboard.Title;
            string newTitle = title;
            String oldDescription = _dashboard.DescriptionText;
            String newDescription = description;
            DashboardViewModel_Internal_SetDashboardTitleAndDescription(newTitle, newDescription);
            AddUndoRedoChange(() =>
            {
                DashboardViewModel_Internal_SetDashboardTitleAndDescription(oldTitle, oldDescription);
            }, () =>
            {
                DashboardViewModel_Internal_SetDashboardTitleAndDescription(newTitle, newDescription);
            });
        }

        private void View_RefreshTitle()
        {
            HeaderView.SetTitle(DashboardViewModel_DashboardTitle, _dashboard.DescriptionText, !SdkUtility.IsEmbedded());
            TriggerSizeChanged();
        }

        private bool _isExporting;

        /// <summary>
        /// Without a delegate the menu items are returned unchanged.
        /// </summary>
        public CPList MenuOpening(string contextId, Widget widget, CPList items, string itemLocation, bool isInEditMode)
        {
            if (Delegate != null)
            {
                return Delegate.MenuOpening(contextId, widget, items, itemLocation, isInEditMode);
            }
            return items;
        }

        #endregion

        /// <summary>
        /// Rebuilds the filters bar from the dashboard's filters and relayouts.
        /// </summary>
        public void GlobalFiltersUpdatedWhileInViewMode()
        {
            this._globalFiltersGrid.SetDashboard(_dashboard, true);
            this._globalFiltersGrid.Refresh();
            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Paged widgets start again from the first item before a full reload.
        /// </summary>
        protected void ResetPagingForWidgetIndex(int index)
        {
            WidgetWrapper wrapper = (WidgetWrapper)this._widgets[index];
            if (wrapper != null && wrapper.PagingEnabled)
            {
                wrapper.PagingStartIndex = 0;
            }
        }

        /// <summary>
        /// Captures the maximized widget like a single-widget PDF export and finishes without
        /// full-dashboard captures.
        /// </summary>
        public void ExportMaximizedWidgetToPDF()
        {
            ExecutionBlock closeBlock = () =>
            {
                ProgressHelper.HideProgress(this, true);
            };

            ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Exporting), null, true, true);
            Widget w = GetMaximizedWidget();
            if (w == null)
            {
                return;
            }
            int maximizedIndex = GetWidgetIndex(w);

            CreateExportDataObject(maximizedIndex, w.Title, false, (exportDataObject) =>
            {
                CPList data = new CPList();
                data.Add(exportDataObject);
                FinishSlidesExport(data, new CPList(), EngineConstants.ExportFormatPDF, false);
                ProgressHelper.HideProgress(this, true);
            });
        }

        /// <summary>
        /// Exports include a time zone only when named date ranges use the local time zone;
        /// otherwise it is null.
        /// </summary>
        private static string GetTimeZoneForExport()
        {
            if (!Reveal.Sdk.SdkUtility.UseLocalTimeZoneForNamedRanges())
            {
                return null;
            }
            return NativeDataLayerUtility.GetCurrentTimeZone();
        }

        private void WidgetDataRequested(Widget widget)
        {

        }

        private void WidgetDataRequestFinished(Widget widget)
        {
        }

        #region Load widget data

        /// <summary>
        /// A full load resets the counters and clears every wrapper before requesting data for each
        /// widget.
        /// </summary>
        private void LoadDataFromAllWidgets(bool refresh)
        {
            NotifyWidgetsRetrievingData();
            GetDataFromAllWidgetsFromDataLayer(refresh);
        }

        private void LoadDataFromWidget(int widgetIndex, bool refresh)
        {
            NotifyWidgetRetrievingData(widgetIndex);
            GetDataForWidgetFromDataLayer(widgetIndex, refresh);
        }

        /// <summary>
        /// Paging for each widget is reset before its request.
        /// </summary>
        private void GetDataFromAllWidgetsFromDataLayer(bool refresh)
        {
            int widgetCount = _dashboard.Widgets.Count;
            for (var i = 0; i < widgetCount; i++)
            {
                ResetPagingForWidgetIndex(i);
                GetDataForWidgetFromDataLayer(i, refresh);
            }
        }

        /// <summary>
        /// Widgets whose resource data source is in the missing list fail at once with an
        /// unauthenticated error carrying that data source id, without any request.
        /// </summary>
        private void GetDataForWidgetFromDataLayer(int index, bool refresh)
        {
            Widget widget = (Widget)_dashboard.Widgets[index];
            string missingOAuthDs = GetUnavailableOAuthDsForWidget(widget);
            if (missingOAuthDs == null)
            {
                GetDataForWidget(widget, index, refresh, false);
            }
            else
            {
                ReportPlusError error = new ReportPlusError(ReportPlusErrorCode.DATA_SOURCE_UNAUTHENTICATED, "");
                error.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID, missingOAuthDs);
                this.NotifyWidgetErrorReceived(index, error);
            }
        }

        /// <summary>
        /// Widgets that need no data report a null result so they still count as loaded. Image data
        /// sources and items rendered as "Report" load a resource; all others load tabular data.
        /// </summary>
        private void GetDataForWidget(Widget widget, int index, bool refresh, bool isHighlightedFiltering)
        {
            if (VisualizationHelper.VisualizationRequiresData(widget))
            {
                if (!CheckDataLoadingForWidget(widget, index))
                {
                    return;
                }

                bool isImageDataSource = widget.DataSpec.DataSourceItem.HasAsset;
                string renderMode = (string)widget.DataSpec.DataSourceItem.Parameters.GetObjectValue(EngineConstants.RenderModePropertyName) ;
                bool isReport = renderMode != null && renderMode.Equals("Report");
                
                if (isImageDataSource || isReport)
                {
                    LoadResourceForIndex(_dashboard, widget, index, refresh);
                }
                else
                {
                    LoadDataForIndex(index, refresh, isHighlightedFiltering);
                }
            }
            else
            {
                this.NotifyWidgetDataReceived(index, null, refresh, null);
            }
        }

        /// <summary>
        /// Requests data at every index whose widget has this id.
        /// </summary>
        private void GetDataForWidget(Widget widget, bool refresh, bool isHighlightedFiltering)
        {
            int widgetCount = _dashboard.Widgets.Count;
            for (var i = 0; i < widgetCount; i++)
            {
                if (((Widget)_dashboard.Widgets[i]).Id == widget.Id)
                {
                    GetDataForWidget(widget, i, refresh, isHighlightedFiltering);
                }
            }
        }

        /// <summary>
        /// Loads a binary resource for the widget and reports it, or the error, back on the main
        /// thread under the given index.
        /// </summary>
        private void LoadResourceForIndex(IDashboardDocument dashboard, Widget widget, int index, bool refresh)
        {
                ResourceContext context = DashboardDocumentUtils.CreateResourceContext(dashboard);
                var request = new WidgetResourceRequest(widget, context);
                // The cache may only return results no older than this request.
                request.CacheSettings.NotOlderThan = DateTime.Now;

                string assetUrl = DashboardModelUtils.GetAssetUrl(widget);
                
                WidgetDataRequested(widget);

                DataLayerContextManager.Service().LoadResource(DataLayerContextManager.Context(ContextId),
                    request,
                    (info, streamableResource) =>
                    {
                        ResourceResult result = new ResourceResult();
                        result.Stream = streamableResource.Stream;
                        result.ContentType = info.ContentType;
                        result.AssetUrl = assetUrl;
                        NotifyWidgetResourceReceived(index, result);
                        WidgetDataRequestFinished(request.Widget);
                    },
                    (error) =>
                    {
                        logger.Info("Load resource failed with error: {}", error);
                        NotifyWidgetErrorReceived(index, error);
                        WidgetDataRequestFinished(request.Widget);
                    });
        }

        /// <summary>
        /// Loads tabular data and posts the result to the main thread. Asset visualizations then
        /// load the asset the data points to.
        /// </summary>
        private void LoadDataForIndex(int index, bool refresh, bool isHighlightedFiltering)
        {
            Widget widget = (Widget)_dashboard.Widgets[index];
            WidgetDataRequested(widget);

            DataLayerHighlightedWidgetSuccessBlock success = (data, highlightedData) =>
            {
                NotifyWidgetDataReceived(index, data, refresh, highlightedData);
                if (widget.VisualizationDataSpec is AssetVisualizationDataSpec || widget.VisualizationSettings is AssetVisualizationSettings)
                {
                    LoadAssetFromTabularData(widget, data, index, refresh);
                }
                WidgetDataRequestFinished(widget);
            };

            // Widgets bound to cross filters load with highlighting when the delegate enables
            // cross filtering; during highlighted filtering the current data is passed as the
            // dependent data.
            if (Delegate.CrossFilteringEnabled() && DashboardModelUtils.IsWidgetBoundToCrossFilter(widget))
            {
                IDataTableResult dependentData = null;
                if (isHighlightedFiltering)
                {
                    dependentData = ((WidgetWrapper)_widgets[index]).Data;
                }

                DataClientFactory.DataClient(_dashboard, widget).LoadDataWithHighlightForWidget(_dashboard, (WidgetWrapper)_widgets[index], null, refresh, dependentData,
                (data, highlightedData) =>
                {
                    success(data, highlightedData);
                },
                (error) =>
                {
                    NotifyWidgetErrorReceived(index, error);
                    WidgetDataRequestFinished(widget);
                });
            }
            else
            {
                DataClientFactory.DataClient(_dashboard, widget).LoadDataForWidget(_dashboard, (WidgetWrapper)_widgets[index], null, refresh, (data) =>
                {
                    success(data, null);
                },
                (error) =>
                {
                    NotifyWidgetErrorReceived(index, error);
                    WidgetDataRequestFinished(widget);
                } );
            }            
        }

        /// <summary>
        /// Builds a dashboard that describes the asset referred to by the data and loads its first
        /// widget's resource under the original index; nothing happens when no such dashboard can
        /// be built.
        /// </summary>
        private void LoadAssetFromTabularData(Widget widget,
            IDataTableResult data, int index, bool refresh)
        {
            IDashboardDocument dashDoc = DashboardDocumentUtils.GetDashboardForAssetVisualization(ContextId, data, widget);
            if (dashDoc != null)
            {
                LoadResourceForIndex(dashDoc, (Widget)dashDoc.Widgets[0], index, refresh);
            }
        }

        /// <summary>
        /// Returns the index of the one column whose lowercased name starts or ends with "url";
        /// with columns "Name" and "ImageUrl" it returns 1, while two matching columns or none give
        /// -1.
        /// </summary>
        private int GetUrlColumnIndex(IDataTableResult data)
        {
            int urlCols = 0;
            int uri = -1;
            for (int i = 0; i < DataTableResultHelper.GetColumnCount(data); i++)
            {
                var col = DataTableResultHelper.GetNameForColumnAtIndex(data, i).ToLower();
                if (NativeStringUtility.StartsWith(col, "url") || NativeStringUtility.EndsWith(col, "url"))
                {
                    urlCols++;
                    uri = i;
                }

            }
            if (urlCols == 1)
            {
                return uri;
            }
            return -1;
        }

        /// <summary>
        /// The three Notify methods move data layer callbacks onto the main thread before any
        /// wrapper or view is touched.
        /// </summary>
        private void NotifyWidgetResourceReceived(int index, ResourceResult resource)
        {
            NativeRPUIUtility.ExecuteOnMainThread(() =>
            {
                WidgetResourceReceived(index, resource);
            });
        }

        private void NotifyWidgetDataReceived(int index, IDataTableResult data, bool refresh, IDataTableResult highlightedData)
        {
            NativeRPUIUtility.ExecuteOnMainThread(() =>
            {
                WidgetDataReceived(index, data, refresh, highlightedData);
            });
        }

        private void NotifyWidgetErrorReceived(int index, ReportPlusError error)
        {
            NativeRPUIUtility.ExecuteOnMainThread(() =>
            {
                WidgetDataError(index, error);
            });
        }

        private bool HandleWidgetError(WidgetWrapper widget, ReportPlusError error)
        {
            return false;
        }
        #endregion
    }
}
