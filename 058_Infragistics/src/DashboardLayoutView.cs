/*
 * Shows a dashboard document as a grid of visualization tiles and handles the edits made to it.
 * The view keeps two parallel lists: the document's widget list and _widgets, whose wrappers hold
 * each tile's loaded data, resource or error; the add, delete, move and auto-layout paths update
 * both at the same index. A FlowLayoutView asks this class for cells and block spans and reports
 * resizes and moves back to it. Data requests go to data clients, whose callbacks are posted to
 * the main thread before they touch wrappers or views. Edits record undo/redo closure pairs, and
 * edit, save, discard and maximize state is reported to a host delegate, which also makes most
 * menu and feature decisions.
 */
namespace Infragistics
{
    using Infragistics.ReportPlus.Common.Async;

    using System;
    using System.Linq;

    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.Engine.Query;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    using Infragistics.ReportPlus.DataLayer.Utilities;
    using Infragistics.ReportPlus.DashboardModel.Linq;
    using System.Collections.Concurrent;
    using System.Collections.Generic;
    using Infragistics.ReportPlus.Common.Utility;
    using Infragistics.ReportPlus.Common.Export;
    using Infragistics.ReportPlus.DashboardModel.ActionDriving;
    using Infragistics.ReportPlus.DataLayer.Model.API;
    using Microsoft.Reveal;
    using Infragistics.Controls;
    using global::Reveal.Sdk.Model;
    using global::Reveal.Sdk;

    /// <summary>
    /// Serves as the flow layout's data source and edit delegate, and as the dashboard and features
    /// delegate of each WidgetView it creates, so tile views call back into this class for feature
    /// flags, edits and clicks.
    /// </summary>
    public class DashboardLayoutView : CPView, FlowLayoutViewDataSource, FlowLayoutDataSource, FlowLayoutViewEditDelegate, WidgetViewDelegate, WidgetViewFeaturesDelegate
    {
        /// <summary>
        /// Number of blocks in the full layout width, matching the 60-block viewport reported
        /// below. A span of 60 fills a row and 30 fills half of it.
        /// </summary>
        static private int _flowLayoutMaxWidth = 60;

        private IDashboardDocument _dashboard;
        /// <summary>
        /// Deep copy taken when a document is assigned or saved. DiscardChanges falls back to it
        /// when the host returns no dashboard.
        /// </summary>
        private IDashboardDocument _lastSavedDashboard;
        /// <summary>
        /// Wrappers for the tiles, kept at the same indexes as _dashboard.Widgets. Each one carries
        /// the tile's data, resource, error and current request task.
        /// </summary>
        private CPList _widgets;
        /// <summary>
        /// Id of the widget whose editor is open. RemoveVisualizationFromStorage uses it to delete
        /// that widget's stored backup.
        /// </summary>
        private string _editingWidgetId;
        private Widget _editingWidget;
        /// <summary>
        /// Set by RestoreEditingWidget. The next SizeChanged reopens an editor for _editingWidget
        /// and then clears this flag.
        /// </summary>
        private bool _editWidgetNeedsRestoring;

        /// <summary>
        /// Successful data callbacks since the last full reload. When it reaches the wrapper count,
        /// the delegate is told that data arrived. Errors are counted in _errorWidgetCount instead
        /// and do not advance it.
        /// </summary>
        private int _loadedWidgetCount;
        private int _errorWidgetCount;

        private RPErrorStripe _watermark;
        private GlobalFiltersView _globalFiltersGrid;
        private FlowLayoutView _flowLayout;
        private DashboardViewDelegateSupport _documentDelegate;
        /// <summary>
        /// Recomputed on each size change. Narrow views stack tiles at full width, and views the
        /// delegate wants in landscape flow horizontally.
        /// </summary>
        private bool _limitFlowLayoutByWidth;
        private bool _limitFlowLayoutByHeight;
        private bool _isMaximized;
        /// <summary>
        /// -1 means no tile is chosen. It may hold an index before the flow layout exists, and
        /// SizeChanged then applies it.
        /// </summary>
        private int _maximizedWidgetIndex = -1;
        private bool _supportsFlowLayoutAnimations;
        private bool _showBreadcrumb = true;
        private bool _showBreadcrumbDashboardTitle = true;
        /// <summary>
        /// Extra bottom inset used while editing with resizing allowed, computed once in the
        /// constructor by passing 100 to Densify.
        /// </summary>
        private double _flowLayoutBottomInset;
        private CPList _validVisualizationTypes;
        /// <summary>
        /// True while the maximized tile has no filter bindings.
        /// </summary>
        private bool _widgetHidesGlobalFilters;
        /// <summary>
        /// Popup id of the modal widget editor, used to close it when dashboards are not embedded.
        /// </summary>
        private string _editorPopupId;
        private bool _isExportingImage;
        private DashboardExportSupport _exportSupport;
        private DashboardViewDataSourcesSupport _dataSourcesSupport;
        private IUndoRedo _undoRedo;
        /// <summary>
        /// Top undo item at the time of the last save. HasUnsavedChanges compares the current top
        /// of the stack against it by reference.
        /// </summary>
        private IUndoRedoItem _lastSavedUndoRedoItem;
        /// <summary>
        /// Data source type returned when CreateWidget adds data sources. It is logged for
        /// analytics once the new widget is saved.
        /// </summary>
        private string _newDSType;
        /// <summary>
        /// Registration id of the flow layout as a keyboard paging container. It is dropped while a
        /// tile is maximized and on Unload.
        /// </summary>
        private string _pagingRegId;

        /// <summary>
        /// True for the off-screen copy built by CreateDashboardViewForExport. That copy has no
        /// animations, no header tools and no auto-selection, and LoadWidgets keeps the wrappers it
        /// was handed.
        /// </summary>
        private bool _isDashboardViewForExport;
        /// <summary>
        /// Unique key under which this dashboard's tile views register for selection. It is
        /// unregistered on entering edit mode and on Unload.
        /// </summary>
        private string _widgetViewManagerId;
        static readonly ILogger logger = LoggerFactory.Instance.GetLogger("DashboardLayoutView");

        public DashboardLayoutView(string contextId, bool forExport) : base(contextId)
        {
            this._undoRedo = UndoRedo.Create();
            this._widgets = new CPList();
            this._supportsFlowLayoutAnimations = false;
            this._isDashboardViewForExport = forExport;
            // Flow layout animations are enabled only for interactive views; export views render
            // without them.
            this._supportsFlowLayoutAnimations = !forExport;
            this._flowLayoutBottomInset = NativeUIUtility.Utility().Densify(100);
            this._widgetViewManagerId = NativeStringUtility.GenerateUID();
            this._documentDelegate = new DashboardViewDelegateSupport();
            UIUtility.SetAccessibilityName(this, "DashboardView");
        }

        public bool IsInExportMode { get; set; }

        /// <summary>
        /// Held weakly. Most feature queries and state notifications are made through it without a
        /// null check, so it has to be set before the view is loaded or edited.
        /// </summary>
        [Weak]
        private DashboardLayoutViewDelegate _delegate;
        public DashboardLayoutViewDelegate Delegate { get => _delegate; set => _delegate = value; }

        private WidgetClickedBlock _widgetClickedBlock;
        public WidgetClickedBlock WidgetClickedBlock { get => _widgetClickedBlock; set => _widgetClickedBlock = value; }

        private CancelableTooltipShowingBlock _tooltipShowingBlock;
        public CancelableTooltipShowingBlock TooltipShowingBlock { get => _tooltipShowingBlock; set => _tooltipShowingBlock = value; }

        private WidgetLinkingBlock _widgetLinkingBlock;
        public WidgetLinkingBlock WidgetLinkingBlock { get => _widgetLinkingBlock; set => _widgetLinkingBlock = value; }

        private WidgetLinkingUrlBlock _widgetLinkingUrlBlock;
        public WidgetLinkingUrlBlock WidgetLinkingUrlBlock { get => _widgetLinkingUrlBlock; set => _widgetLinkingUrlBlock = value; }

        public IDashboardDocument DashboardDocument
        {
            get => _dashboard;
            // Assigning a document also snapshots a deep copy as the last saved state, so a later
            // discard without a host copy returns to this version.
            set
            {
                _dashboard = value;
                _lastSavedDashboard = value.CloneDashboard();
            }
        }

        /// <summary>
        /// Resolved on each access from the document's theme id, so it reflects ApplyNewTheme
        /// immediately.
        /// </summary>
        public DashboardTheme Theme => DashboardThemeManager.Manager(ContextId).GetTheme(_dashboard.ThemeId);

        public VisualizationType DefaultVisualization => VisualizationType.ColumnChart;
        public string DefaultCustomVisualization => null;

        public virtual bool ShowBreadcrumb { get => this._showBreadcrumb; set => this._showBreadcrumb = value; }
        public virtual bool ShowBreadcrumbDashboardTitle { get => this._showBreadcrumbDashboardTitle; set => this._showBreadcrumbDashboardTitle = value; }

        /// <summary>
        /// Builds wrappers and subviews for the current document, then schedules a layout pass.
        /// DashboardDocument must be assigned first.
        /// </summary>
        public void LoadDashboardView()
        {
            LoadWidgets();
            MarkViewAsNeedSizeChanged();
        }

        /// <summary>
        /// Reads -1 unless a tile is actually maximized, even if an index has been stored. Setting
        /// goes through MaximizeWidgetAtIndex, where a negative value minimizes.
        /// </summary>
        public int MaximizedWidgetIndex
        {
            get
            {
                if (!_isMaximized)
                {
                    return -1;
                }

                return this._maximizedWidgetIndex;
            }
            set
            {
                MaximizeWidgetAtIndex(value);
            }
        }

        public string EditingWidgetId => this._editingWidgetId;

        /// <summary>
        /// Counts as new when there is no document, no identifier, or the reserved new-dashboard
        /// id.
        /// </summary>
        public bool IsNewDashboard()
        {
            return this._dashboard == null ||
            this._dashboard.Identifier == null ||
            this._dashboard.Identifier == RVNavigationConstants.NewDashboardId;
        }

        public void InstallGlobalFiltersView(GlobalFiltersView view)
        {
            this._globalFiltersGrid = view;
        }

        public void SetVisualizationTypes(CPList types)
        {
            this._validVisualizationTypes = types;
        }

        /// <summary>
        /// Supplies no custom visualization types, an empty chart configuration map, and no
        /// per-type configuration.
        /// </summary>
        public CPList GetCustomVisualizationTypes()
        {
            return null;
        }

        public CPDictionary GetChartTypeConfigurations()
        {
            return new CPDictionary();
        }

        public RPChartTypeConfiguration GetChartTypeConfigurations(
            VisualizationType vizType, string title)
        {
            return null;
        }

        #region Undo/Redo

        /*
         *  Undo/Redo
        */

        public void AddUndoRedoChange(ExecutionBlock undoAction, ExecutionBlock redoAction)
        {
            // Records a change whose forward effect has already been applied, so only the closures
            // are stored. In edit mode the delegate receives the whole document as a backup;
            // outside edit mode it is only told the state changed.
            this._undoRedo.AddUndoRedo(undoAction, redoAction);
            this.UpdateUndoRedoButtons();

            if (this.IsEditing)
            {
                this._delegate.StoreDashboardBackup(this._dashboard);
            }
            else
            {
                this._delegate.DashboardStateUpdated();
            }
        }

        #endregion

        #region Empty State

        private CPEmptyStateView _emptyState;

        /// <summary>
        /// True only once the empty state view exists and is showing.
        /// </summary>
        public bool IsEmptyState => _emptyState != null && !_emptyState.IsHidden;

        #endregion

        #region Menu Delegates


        public bool ShowExportImage()
        {
            return this._delegate.ShowExportImage();
        }

        public bool ShowExportToExcel()
        {
            return this._delegate.ShowExportToExcel();
        }

        public bool ShowExportToPowerPoint()
        {
            return this._delegate.ShowExportToPowerPoint();
        }

        public bool ShowExportToPDF()
        {
            return this._delegate.ShowExportToPDF();
        }

        public bool ShowGlobalFilters()
        {
            return this._delegate.ShowGlobalFilters();
        }

        public Boolean CanEdit()
        {
            return this._delegate.CanDashboardViewEditDashboard();
        }

        public Boolean CanCopy()
        {
            return this._delegate.CanCopyVisualization();
        }

        public Boolean CanDuplicate()
        {
            return this._delegate.CanDuplicateVisualization();
        }

        public bool CanDeleteWidget()
        {
            return this._delegate.CanDeleteVisualization();
        }

        public bool CanExportWidgetToDocument()
        {
            return this._delegate.CanExportVisualizationToDocument();
        }

        public bool ShowMenu()
        {
            return this._delegate.ShowMenu();
        }
        public bool ShowChangeVisualization()
        {
            return this._delegate.ShowChangeVisualization();
        }

        public bool ShowStatisticalFunctions()
        {
            return this._delegate.ShowStatisticalFunctions();
        }

        public bool CanAddCalculatedFields()
        {
            return this._delegate.CanAddCalculatedFields();
        }
        public bool CanAddPostCalculatedFields() => _delegate.CanAddPostCalculatedFields();
        public bool ShowDataBlending() => _delegate.ShowDataBlending();
        public bool ShowMachineLearningModelsIntegration() => _delegate.ShowMachineLearningModelsIntegration();

        public Boolean IsMinimizeEnabled()
        {
            return this._delegate.IsMinimizeEnabled();
        }

        public Boolean ShowRefresh()
        {
            return _delegate.ShowRefresh();
        }

        public void AddNewWidget()
        {
            this._delegate.AddWidgetTriggered(null);
        }

        public void ToggleEditing()
        {
            // Goes through the IsEditing setter, so leaving edit mode may show an unsaved-changes
            // prompt instead of ending it.
            IsEditing = !_isEditing;
        }


        public void AddNewTextBox()
        {
            // Opens the text box editor over the root view when there is one, otherwise over this
            // view. The widget it returns is appended with undo support.
            RPEditorTextVisualization.Show(RVUtility.RootView(ContextId) != null ? RVUtility.RootView(ContextId) : this, null, Theme,
                new ObjectBlock((obj) =>
                {
                    AddWidget((Widget)obj);
                })
            );
        }

        public void ToggleAutoLayout()
        {
            // Flips auto layout without copying sizes into widgets, so turning it off brings back
            // the spans each widget already stored.
            ChangeAutoLayout(!this._dashboard.UseAutoLayout, false);
        }

        #endregion

        private RVAnalyticsUtility Analytics => RVAnalyticsUtility.Instance(ContextId);

        public void Undo()
        {
            // Runs the stored closure, which replays the model change through the same helpers as
            // the original edit, then refreshes the undo/redo button state.
            _undoRedo.Undo();
            UpdateUndoRedoButtons();
            Analytics.LogDashboardUndo();
        }

        public void Redo()
        {
            _undoRedo.Redo();
            UpdateUndoRedoButtons();
            Analytics.LogDashboardRedo();
        }

        public void SendRequestAccess(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard)
        {
            _delegate.SendRequestAccess(parent, emptyStateView, dashboard);
        }

        public void SwapRequestAccessToResend(CPViewBase parent, RPButtonErrorStateView emptyStateView, IDashboardDocument dashboard)
        {
            _delegate.SwapRequestAccessToResend(parent, emptyStateView, dashboard);
        }

        /// <summary>
        /// Reopening the editor is deferred to the next SizeChanged pass. By then the tile view
        /// exists, or the creation flow is restarted.
        /// </summary>
        public void RestoreEditingWidget(Widget w)
        {
            this._editingWidget = w;
            this._editWidgetNeedsRestoring = true;
            this.TriggerSizeChanged();
        }

        public virtual void AddWidgetExtraMenuItems(CPList items, CPGridViewCellBase cell, IDashboardDocument dashboard)
        {
            
        }

        public CPList GetCustomVisualizations()
        {
            return _delegate.GetCustomVisualizations();
        }

        public void UpdateCustomVisualizations(CPList jsonCustomVisualizations)
        {
            _delegate.UpdateCustomVisualizations(jsonCustomVisualizations);
        }

        public void SaveVisualizationBackup(Widget widget)
        {
            _delegate.SaveVisualizationBackup(_dashboard.Identifier, widget);
        }

        private void UpdateUndoRedoButtons()
        {
            _delegate.UndoRedoChanged(this._undoRedo.CanUndo, this._undoRedo.CanRedo);
            // Document listeners treat any undoable step as an unsaved change.
            this._documentDelegate.FireDashboardDocumentHasChanges(this._undoRedo.CanUndo);
        }

        public void UpdateScriptingWidgets()
        {
            // Reloads data, without forcing a refresh, only for scripting widgets. Each index is
            // looked up again by id before loading.
            int size = _dashboard.Widgets.Count;
            for (int i = 0; i < size; ++i)
            {
                Widget w = _dashboard.Widgets[i] as Widget;
                if (Infragistics.ReportPlus.DataLayer.DashboardModelUtils.IsScriptingWidget(w))
                {
                    int index = DashboardDocumentUtils.GetWidgetIndexById(_dashboard, w.Id);
                    if (index >= 0)
                    {
                        LoadDataFromWidget(index, false);
                    }
                }
            }
        }

        public bool IsCreatingWidget { get; private set; }

        /// <summary>
        /// Ends the creation state and hides the progress indicator. It is reached on the success,
        /// cancel and error paths.
        /// </summary>
        private void FinishWidgetCreation()
        {
            IsCreatingWidget = false;
            ProgressHelper.HideProgress(this, false);
        }

        /// <summary>
        /// Creates a widget from a chosen data source item. Data sources are added to the document
        /// first, the data client builds the widget, metadata and a default visualization are
        /// applied, data is optionally preloaded, and NotifyWidgetCreated opens the editor. The
        /// widget joins the dashboard only when the editor saves it.
        /// </summary>
        public void CreateWidget(SelectedDataSourceItemInfo dsiInfo, Widget metadataWidget)
        {
            // This creates all the required data sources, 
            // It isn't where metadata sets up a DataSpec that already
            // has the datasource worked out
            _newDSType = RPDatasourceHelper.AddNewDataSources(_dashboard, dsiInfo);
            IsCreatingWidget = true;
            // Placeholder handle, so the cancel block has something to cancel before the real task
            // is assigned. The lambdas capture the variable, so they see the real task once it is
            // assigned below.
            TaskHandle task = new TaskHandle();

            string loadingMessage = EMLocalizationKeys.Loading;

            // Items flagged as slow to load get a longer waiting message; this needs both the key
            // and a true value.
            if (dsiInfo.DataSourceItem.Properties.ContainsKey(EngineConstants.LongLoadTimePropertyName) && 
                dsiInfo.DataSourceItem.Properties.GetBoolValue(EngineConstants.LongLoadTimePropertyName))
            {
                loadingMessage = EMLocalizationKeys.LoadingMayTakeTime;
            }

            // Cancelling the progress dialog ends creation and cancels whichever task the variable
            // holds at that moment.
            ProgressHelper.ShowProgress(this, NativeEMLocalizeUtil.Localize(loadingMessage), new ExecutionBlock(() =>
            {
                FinishWidgetCreation();
                if (task != null)
                {
                    task.Cancel();
                }
            }), true, true);

            // Shared by the creation call and the preload call. It shows the error text in an
            // alert with an OK button.
            DataLayerErrorBlock errorBlock = new DataLayerErrorBlock((ReportPlusError error) =>
           {
               IsCreatingWidget = false;
               FinishWidgetCreation();
               CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                   error.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
           });

            // The built widget comes back through the object block; failures go to the shared
            // error block.
            task = CreateDataClientFactory().DataClient(dsiInfo.DataSource).CreateWidget(_dashboard, dsiInfo.DataSourceItem, dsiInfo.DataSpec, dsiInfo.Expiration,
                new ObjectBlock((w) =>
                {
                    // Skips the rest if the user cancelled while the data client was working.
                    if (task == null || !task.IsCancelled)
                    {
                        Widget widget = RVCatalogMetadataUtils.ApplyMetadataWidget((Widget)w, metadataWidget,
                            dsiInfo.CatalogItemMetadataId, true);
                        // Resource-backed specs default to an image visualization and other specs
                        // to a column chart. The visualization data spec is then derived from the
                        // widget with those settings.
                        widget.VisualizationSettings = widget.DataSpec is ResourceDataSpec ?
                            VisualizationHelper.CreateSettings(VisualizationType.Image) :
                            VisualizationHelper.CreateSettings(VisualizationType.ColumnChart);

                        widget.VisualizationDataSpec = Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec.CreateVisualizationDataSpec(widget);

                        CreateDateFilterIfNeeded(widget);
                        // Runs once data is ready. It ends the progress state and, unless the task
                        // was cancelled meanwhile, opens the editor for the new widget.
                        DataLayerSuccessBlock nextBlock = new DataLayerSuccessBlock(() =>
                            {
                                FinishWidgetCreation();

                                if (task == null || !task.IsCancelled)
                                {
                                    NotifyWidgetCreated(widget);
                                }
                            });

                        // Sources that support preloading fetch data through a temporary wrapper
                        // before the editor opens; other sources continue at once.
                        if (dsiInfo.HasPreLoadSupport)
                        {
                            if (task == null || !task.IsCancelled)
                            {
                                WidgetWrapper widgetWrapper = new WidgetWrapper(ContextId, widget, _dashboard);
                                DataClientFactory.DataClient(widgetWrapper).PreLoadDataForWidget(widgetWrapper, nextBlock, errorBlock);
                            }
                            else
                            {
                                FinishWidgetCreation();
                            }
                        }
                        else
                        {
                            nextBlock();
                        }
                    }
                    else
                    {
                        FinishWidgetCreation();
                    }

                }), errorBlock);
        }

        public Boolean HoverTooltipsEnabled()
        {
            return this._delegate.HoverTooltipsEnabled();
        }

        public Boolean CrosshairsEnabled()
        {
            return this._delegate.CrosshairsEnabled();
        }

        public Boolean CrossFilteringEnabled()
        {
            return this._delegate.CrossFilteringEnabled();
        }

        public MapImageryType GetMapImageryType() => _delegate.GetMapImageryType();
        public string GetMapImageryProviderToken() => _delegate.GetMapImageryProviderToken();
        public string GetMapImageryUrl() => _delegate.GetMapImageryUrl();

        public Boolean CanConfigureTileProvider()
        {
            return this._delegate.CanConfigureTileProvider();
        }

        public Boolean IsTileProviderConfigured()
        {
            return this._delegate.IsTileProviderConfigured();
        }

        public void ConfigureTileProvider(CPViewBase view, CPPopupPosition popupPosition, ExecutionBlock callback)
        {
            this._delegate.ConfigureTileProvider(view, popupPosition, callback);
        }

        public System.Windows.Media.Color GetColorForSeries(Widget widget, System.Windows.Media.Color defaultColor, string fieldName, string categoryName)
        {
            return this._delegate.GetColorForSeries(widget, defaultColor, fieldName, categoryName);
        }

        public CPList MenuOpening(string contextId, Widget widget, CPList items, string itemLocation, Boolean isInEditMode)
        {
            return this._delegate.MenuOpening(contextId, widget, items, itemLocation, isInEditMode);
        }

        public string GetTileProviderConfigurationMessage()
        {
            return this._delegate.GetTileProviderConfigurationMessage();
        }

        public bool IsDashboardLinkingEditorEnabled()
        {
            return this._delegate.IsDashboardLinkingEditorEnabled();
        }

        public void GetLinkedDashboard(string dashboardId, ObjectBlock callback)
        {
            this._delegate.GetLinkedDashboard(dashboardId, callback);
        }

        public void ReleaseLinkedDashboard(string dashboardId)
        {
            this._delegate.ReleaseLinkedDashboard(dashboardId);
        }

        public void ShowDashboardSelector(CPView cell, ObjectBlock callback)
        {
            this._delegate.ShowDashboardSelector(cell, callback);
        }

        public WidgetEditorOpeningAction WidgetEditorOpening(Boolean isNewWidget, Widget widget)
        {
            return this._delegate.WidgetEditorOpening(isNewWidget, widget);
        }

        public void WidgetEditorOpened(Boolean isNewWidget, Widget widget)
        {
            this._delegate.WidgetEditorOpened(isNewWidget, widget);
        }

        public WidgetEditorClosingAction WidgetEditorClosing(Boolean isNewWidget, Widget widget)
        {
            return this._delegate.WidgetEditorClosing(isNewWidget, widget);
        }

        public void WidgetEditorClosed(Boolean isNewWidget, Widget widget, Boolean saved)
        {
            this._delegate.WidgetEditorClosed(isNewWidget, widget, saved);
        }

        public void GlobalFilterAdded(GlobalFilter filter, int index)
        {
            this._documentDelegate.FireGlobalFilterAdded(filter, index);
        }

        public void GlobalFilterDeleted(GlobalFilter filter, int index)
        {
            this._documentDelegate.FireGlobalFilterDeleted(filter, index);
        }

        public void GlobalFilterUpdated(GlobalFilter filter, int index)
        {
            this._documentDelegate.FireGlobalFilterUpdated(filter, index);
        }

        public Boolean ShowChangeDataSource()
        {
            return this._delegate.ShowChangeDataSource();
        }
        public Boolean ShowEditDataSource()
        {
            return this._delegate.ShowEditDataSource();
        }

        public Boolean CanAddDashboardFilter()
        {
            return this._delegate.CanAddDashboardFilter();
        }

        public Boolean CanAddDateFilter()
        {
            return this._delegate.CanAddDateFilter();
        }

        public Boolean CanConfigureDataSource(string provider)
        {
            return this._delegate.CanConfigureDataSource(provider);
        }

        public Boolean IsPreviewDataInEditorEnabled()
        {
            return this._delegate.IsPreviewDataInEditorEnabled();
        }

        public Boolean CanCustomizeWidgetBackgroundColor()
        {
            return this._delegate.CanCustomizeWidgetBackgroundColor();
        }

        public Boolean CanMaximizeVisualization()
        {
            return this._delegate.CanMaximizeVisualization();
        }

        public Boolean IsVisualizationTypeEnabled(string uniqueIdentifier)
        {
            if (_validVisualizationTypes == null || _validVisualizationTypes.Count == 0)
            {
                // All enabled if none specified
                return true;
            }

            // Otherwise the identifier must be in the list given to SetVisualizationTypes.
            return _validVisualizationTypes.Contains(uniqueIdentifier);
        }

        /// <summary>
        /// Enters edit mode directly through the field. This skips UpdateEditingState and the
        /// first-tile selection that EnterEditMode performs. A widget argument is marked as being
        /// edited and its backup is saved; null only ensures edit mode. The delegate is told the
        /// state changed in both cases.
        /// </summary>
        public void WidgetPutInEditMode(Widget widget)
        {
            if (!this._isEditing)
            {
                this._isEditing = true;
                InternalEnterEditMode();
            }

            if (widget != null)
            {
                _editingWidgetId = widget.Id;
                _delegate.WidgetEditingStarted(widget);
                _delegate.SaveVisualizationBackup(_dashboard.Identifier, widget);
            }
            _delegate.DashboardStateUpdated();
        }

        protected int GetWidgetIndex(Widget widget)
        {
            return GetWidgetIndexById(widget.Id);
        }

        /// <summary>
        /// Linear search by id that returns -1 when nothing matches. Example: ids [a, b, c] and "b"
        /// give 1.
        /// </summary>
        protected int GetWidgetIndexById(string widgetId)
        {
            int size = _dashboard.Widgets.Count;
            int index = -1;
            for (int i = 0; i < size; ++i)
            {
                if (((Widget)_dashboard.Widgets[i]).Id.Equals(widgetId))
                {
                    index = i;
                    break;
                }
            }
            return index;
        }

        /// <summary>
        /// Enters edit mode first. The index is read before removal so undo can put the same widget
        /// object back at its old position. A widget not in the document is ignored, and a
        /// maximized tile is minimized before removal.
        /// </summary>
        public void WidgetDeleted(Widget w)
        {
            this.WidgetPutInEditMode(null);
            int widgetIndex = GetWidgetIndex(w);
            if (widgetIndex == -1)
            {
                return;
            }

            if (this._isMaximized)
            {
                Minimize();
            }

            DeleteWidgetFromDashboard(w);
            Analytics.LogRemovedWidget();

            AddUndoRedoChange(new ExecutionBlock(() =>
            {
                AddWidgetToDashboard(w, widgetIndex);
            }), new ExecutionBlock(() =>
            {
                DeleteWidgetFromDashboard(w);
            }));
        }

        public void WidgetDuplicated(Widget w)
        {
            Widget cloneWidget = (Widget)w.Clone();
            // A fresh id keeps the copy distinct from the original in id lookups and cell reuse.
            // The copy is appended at the end.
            cloneWidget.Id = NativeStringUtility.GenerateUID();

            AddWidget(cloneWidget);
            Analytics.LogDuplicatedWidget();
        }

        public void ExportWidgetToDocument(Widget w)
        {
            _delegate.ExportVisualizationToDocument(w);
        }

        public void AddExternalWidget(Widget w)
        {
            AddWidget(w);
        }

        /// <summary>
        /// Appends at the current count. Undo removes the widget by an id lookup at that time; redo
        /// re-inserts it at the same index.
        /// </summary>
        private void AddWidget(Widget w)
        {
            int widgetIndex = this._widgets.Count;
            AddWidgetToDashboard(w, widgetIndex);
            
            AddUndoRedoChange(new ExecutionBlock(() =>
            {
                DeleteWidgetFromDashboard(w);
            }), new ExecutionBlock(() =>
            {
                AddWidgetToDashboard(w, widgetIndex);
            }));
        }

        /// <summary>
        /// Called after the title was already changed in the document. oldWidget is the previous
        /// version with the same id, so the index lookup finds the updated widget, and undo and
        /// redo swap the two objects at that index.
        /// </summary>
        public void WidgetTitleChanged(Widget oldWidget)
        {
            WidgetPutInEditMode(null);

            int index = GetWidgetIndex(oldWidget);
            if (index != -1)
            {
                Widget updatedWidget = (Widget)_dashboard.Widgets[index];
                AddUndoRedoChange(new ExecutionBlock(() =>
                {
                    ReplaceWidget(oldWidget, index);
                }), new ExecutionBlock(() =>
                {
                    ReplaceWidget(updatedWidget, index);
                }
                ));   
                NotifyWidgetUpdated(updatedWidget);
            }
        }

        /// <summary>
        /// Copies a widget to the in-app clipboard as JSON, together with the data sources it
        /// needs, so PasteWidget can recreate them in another dashboard. The data source keys are
        /// cleared first so nothing from an earlier copy is pasted with this one.
        /// </summary>
        public void WidgetCopied(Widget w)
        {
            Widget copiedWidget = (Widget)w.Clone();
            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE_ADDITIONAL_TABLES);
            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE_PROVIDER);
            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE_RESOURCE);
            InternalClipboard.Instance.Remove(InternalClipboard.COPIED_WIDGET_DATASOURCE);
            InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET, copiedWidget.ToJson());

            // Text boxes carry no data source, so only the widget itself is stored for them.
            if (VisualizationHelper.ResolveType(copiedWidget.VisualizationSettings) != VisualizationType.TextBox)
            {
                BaseDataSourceItem dataSourceItem = w.DataSpec.DataSourceItem;
                BaseDataSource dataSource = RPDatasourceHelper.FindDataSourceById(_dashboard, dataSourceItem.DataSourceId);
                if (dataSource != null)
                {
                    InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE, dataSource.ToJson());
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
                    // Without a resource item, the provider entry is stored as null.
                    InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_PROVIDER, null);
                }                
            }
            // Each joined table brings its own data source and an optional resource data source.
            // Those found are stored together as one JSON list.
            if (w.DataSpec is TabularDataSpec)
            {
                TabularDataSpec tabularDataSpec = (TabularDataSpec)w.DataSpec;
                if (tabularDataSpec.AdditionalTables != null)
                {
                    CPList dataSources = new CPList();

                    for (int i = 0; i < tabularDataSpec.AdditionalTables.Count; i++)
                    {
                        BaseDataSourceItem dataSourceItem = tabularDataSpec.AdditionalTables[i].DataSpec.DataSourceItem;
                        BaseDataSource ds = RPDatasourceHelper.FindDataSourceById(_dashboard, dataSourceItem.DataSourceId);
                        if (ds != null)
                        {
                            dataSources.Add(ds.ToJson());
                        }
                        if (dataSourceItem.ResourceItem != null)
                        {
                            BaseDataSource resourceDataSource1 = RPDatasourceHelper.FindDataSourceById(_dashboard, dataSourceItem.ResourceItem.DataSourceId);
                            if (resourceDataSource1 != null)
                            {
                                dataSources.Add(resourceDataSource1.ToJson());
                            }
                        }
                    }
                    InternalClipboard.Instance.SetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_ADDITIONAL_TABLES, dataSources);
                }
            }

            this._delegate.WidgetCopied(w);
            Analytics.LogCopiedWidget();
        }

        /// <summary>
        /// Recreates the copied widget under a new id and appends it. Data sources are added only
        /// when no source with the same id exists in this document, so pasting back into the source
        /// dashboard reuses its sources.
        /// </summary>
        public void PasteWidget()
        {
            Dictionary<string, object> copiedWidgetJson = (Dictionary<string, object>)InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET);
            Widget w = (Widget)BaseWidget.FromJson(copiedWidgetJson);
            w.Id = NativeStringUtility.GenerateUID();

            if (VisualizationHelper.ResolveType(w.VisualizationSettings) != VisualizationType.TextBox)
            {
                if (RPDatasourceHelper.FindDataSourceById(_dashboard, w.DataSpec.DataSourceItem.DataSourceId) == null) 
                {
                    BaseDataSource ds = BaseDataSource.FromJson((Dictionary<string, object>)InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE));
                    this._dashboard.AddDataSource(ds);
                }
                if (w.DataSpec.DataSourceItem.ResourceItem != null)
                {
                    if (RPDatasourceHelper.FindDataSourceById(_dashboard, w.DataSpec.DataSourceItem.ResourceItem.DataSourceId) == null)
                    {
                        BaseDataSource resourceDataSource = BaseDataSource.FromJson((Dictionary<string, object>)InternalClipboard.Instance.GetValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_RESOURCE));
                        this._dashboard.AddDataSource(resourceDataSource);
                    }
                }
            }

            CPList dss = (CPList)InternalClipboard.Instance.GetListValue(InternalClipboard.COPIED_WIDGET_DATASOURCE_ADDITIONAL_TABLES);

            if (dss != null)
            {
                for (int i = 0; i < dss.Count; i++)
                {
                    BaseDataSource ds = BaseDataSource.FromJson((Dictionary<string, object>)dss[i]);
                    if(RPDatasourceHelper.FindDataSourceById(this._dashboard, ds.Id) == null)
                    {
                        this._dashboard.AddDataSource(ds);
                    }
                }
            }

            int widgetIndex = this._widgets.Count;
            AddWidgetToDashboard(w, widgetIndex);
            

            // Tabular widgets may need a date filter added to the dashboard.
            if (w.DataSpec is TabularDataSpec)
            {
                CreateDateFilterIfNeeded(w);
            }

            // Reloads data for all tiles, not only the pasted one.
            this.Refresh();

            AddUndoRedoChange(new ExecutionBlock(() =>
            {
                DeleteWidgetFromDashboard(w);
            }), new ExecutionBlock(() =>
            {
                AddWidgetToDashboard(w, widgetIndex);
            }));

            Analytics.LogPastedWidget();
        }

        /// <summary>
        /// Forwards to the delegate, drops the editing backup and editing id, then informs document
        /// listeners.
        /// </summary>
        public void WidgetUpdated(Widget widget)
        {
            this._delegate.WidgetUpdated(widget);
            RemoveVisualizationFromStorage();
            NotifyWidgetUpdated(widget);
        }

        /// <summary>
        /// Swaps the wrapper's widget and rebinds the tile view; the document's own list is not
        /// changed by this method. Widgets not found by id are ignored.
        /// </summary>
        public void ReplaceWidget(Widget widget)
        {
            int index = GetWidgetIndex(widget);
            if (index < 0)
            {
                return;
            }
            WidgetWrapper widgetWrapper = (WidgetWrapper)this._widgets[index];
            widgetWrapper.SetWidget(widget);
            WidgetView widgetView = GetWidgetView(widget);
            if (widgetView != null)
            {
                widgetView.Reset();
                widgetView.SetWidget(widgetWrapper);
            }
        }
        #region Global Filters
        /*
        ** Global Filters
        */

        public void UpdateGlobalFilters()
        {
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.UpdateSnapshotsAndRefresh();
            }
        }
        
        /// <summary>
        /// Replaces the document's data source list as a whole; widgets are not reloaded.
        /// </summary>
        public void UpdateDataSources(CPList newDataSources)
        {
            this._dashboard.DataSources = newDataSources;
        }

        public void WidgetViewTriggeredExportImage(WidgetView widgetView, System.Windows.Media.Imaging.BitmapSource image, string title, double width, double height)
        {
            _delegate.ViewTriggeredExportImage(widgetView, image, title, width, height);
        }

        public bool HasConflictedDashboard()
        {
            return this._delegate.HasConflictedDashboard();
        }

        public void RequestAccessSent()
        {
            // Tells each tile view that an access request was sent. Cells that are not WidgetViews
            // are skipped.
            for (int i = 0; i < this._widgets.Count; i++)
            {
                WidgetWrapper widget = (WidgetWrapper)this._widgets[i];
                FlowLayoutItemView flowLayoutItem = this._flowLayout.GetFlowLayoutItem(widget.Widget.Id);

                if (flowLayoutItem != null && flowLayoutItem is WidgetView)
                {
                    ((WidgetView)flowLayoutItem).RequestAccessSent();
                }
            }
        }


        #endregion

        private void CreateDateFilterIfNeeded(Widget newWidget)
        {
            // The global filter grid is rebound and refreshed only when a filter was actually
            // created.
            if (DashboardLayoutViewSupport.CreateDateFilterIfNeeded(this._dashboard, newWidget))
            {
                this._globalFiltersGrid.SetDashboard(this._dashboard, true);
                this._globalFiltersGrid.Refresh();
            }
        }

        /// <summary>
        /// Undo/redo helper that puts the given widget object into both the document and its
        /// wrapper at the index, then refreshes the tile without reloading data. An index of -1
        /// does nothing.
        /// </summary>
        private void ReplaceWidget(Widget widget, int index)
        {
            if (index != -1)
            {
                _dashboard.ReplaceWidgetAt(index, widget);
                ((WidgetWrapper)this._widgets[index]).Widget = widget;
                WidgetView widgetView = this.GetWidgetView(widget);
                if (widgetView != null)
                {
                    widgetView.Refresh(false);
                }
                NotifyWidgetUpdated(widget);
            }

        }

        /// <summary>
        /// Inserts into the document and the wrapper list at the same index, starts the data load,
        /// rebuilds the layout and notifies listeners. Add, paste, create and undo/redo all use it.
        /// </summary>
        private void AddWidgetToDashboard(Widget w, int index)
        {
            HideEmptyState();

            this._dashboard.InsertWidget(index, w);
            _widgets.Insert(index, new WidgetWrapper(ContextId, w, this._dashboard));
            GetDataForWidget(w, false);
            this._flowLayout.Reset(false);
            this._flowLayout.Refresh(false);
            TriggerSizeChanged();
            NotifyWidgetAdded(w, index);
        }

        /// <summary>
        /// Finds the index by id at call time, so undo and redo still work after other moves. It
        /// removes the widget from both lists and shows the empty state once the last tile is gone.
        /// </summary>
        private void DeleteWidgetFromDashboard(Widget w)
        {
            int index = GetWidgetIndex(w);
            if (index == -1)
            {
                return;
            }

            this._dashboard.RemoveWidgetAt(index);
            this._widgets.RemoveAt(index);
            this._flowLayout.Reset(false);

            if (this._widgets.Count == 0)
            {
                ShowEmptyState();
            }

            NotifyWidgetDeleted(index);
        }

        #region View Lifecycle
        /*
         ** View Lifecycle
        */

        private void LoadWidgets()
        {
            // An export view built by CreateDashboardViewForExport already holds copied wrappers
            // with loaded data, so only the subviews are created.
            if (_isDashboardViewForExport && this._widgets.Count > 0)
            {
                EnsureSubViews();
                return;
            }

            if (this._widgets.Count > 0)
            {
                // A fresh list replaces the wrappers from a previous load.
                _widgets = new CPList();
            }

            int size = this._dashboard.Widgets.Count;

            for (int i = 0; i < size; ++i)
            {
                Widget w = _dashboard.Widgets[i] as Widget;

                // has the widget already been loaded?
                Boolean isWidget = false;
                // The list was just emptied, so a match here means the same widget object appears
                // more than once in the document's list.
                for (int x = 0; x < this._widgets.Count; x++)
                {
                    if (((WidgetWrapper)this._widgets[x]).Widget == w)
                    {
                        isWidget = true;
                        break;
                    }
                }

                // skip widget if already loaded
                if (isWidget)
                {
                    continue;
                }

                WidgetWrapper widget = new WidgetWrapper(ContextId, w, this._dashboard);

                // Tile adornments are suspended in export mode.
                widget.SuspendAdornments = IsInExportMode;

                this._widgets.Add(widget);
            }

            // The watermark is created once. The base class reports no watermark, so only
            // overrides of WatermarkType show one. Trial and unlicensed states use different
            // messages on the tooltip colour at alpha 153 of 255.
            if (WatermarkType != DashboardWatermarkType.None && _watermark == null)
            {
                string messageTag = WatermarkType == DashboardWatermarkType.Trial ? 
                    EMLocalizationKeys.RevealSDKTrial : EMLocalizationKeys.RevealSDKUnlicensed;
                
                this._watermark = new RPErrorStripe(ContextId, EMIcons.Icons().GetWarningAlertIcon(ContextId), NativeEMLocalizeUtil.Localize(messageTag));
                this._watermark.SetBackgroundColor(
                        ColorUtility.ApplyAlphaToNativeColor(153, this.CurrentTheme.TooltipColor.Native));

                this.AddSubview(this._watermark);
            }

            // The old flow layout is removed so EnsureSubViews builds a new one bound to the fresh
            // wrappers.
            if (this._flowLayout != null)
            {
                RemoveSubview(this._flowLayout);
                _flowLayout = null;
            }

            this.EnsureSubViews();

            // An empty dashboard opens straight into edit mode with the empty state shown.
            if (size == 0)
            {
                this.ShowEmptyState();
                this.IsEditing = true;
            }
            else
            {
                this.HideEmptyState();
            }
        }

        public virtual DashboardWatermarkType WatermarkType { get { return DashboardWatermarkType.None; } }

        /// <summary>
        /// Analytics record only real changes, but the theme is applied and an undo step recorded
        /// even when it is unchanged. Undo may restore a null theme id.
        /// </summary>
        public void SetDashboardTheme(string newTheme)
        {
            String oldTheme = _dashboard.ThemeId;

            if (oldTheme == null || !oldTheme.Equals(newTheme))
            {
                this.Analytics.LogDashboardChangedTheme(newTheme);
            }

            this.ApplyNewTheme(newTheme);
            this.ApplyCurrentTheme();

            AddUndoRedoChange(new ExecutionBlock(() =>
            {
                this.ApplyNewTheme(oldTheme);
                this.ApplyCurrentTheme();
            }), new ExecutionBlock(() =>
            {
                this.ApplyNewTheme(newTheme);
                this.ApplyCurrentTheme();
            }));
        }

        public void SetDashboardTitleAndDescription(string title, string description)
        {
            string oldTitle = _dashboard.Title;
            string newTitle = title;
            string oldDescription = _dashboard.DescriptionText;
            string newDescription = description;
            // Applied before recording, so the closures only replay it; title and description are
            // restored together.
            InternalSetDashboardTitleAndDescription(newTitle, newDescription);

            AddUndoRedoChange(new ExecutionBlock(() =>
            {
                InternalSetDashboardTitleAndDescription(oldTitle, oldDescription);
            }), new ExecutionBlock(() =>
            {
                InternalSetDashboardTitleAndDescription(newTitle, newDescription);
            }));
        }

        private void InternalSetDashboardTitleAndDescription(string title, string description)
        {
            _dashboard.Title = title;
            _dashboard.DescriptionText = description;
            _delegate.DashboardTitleAndDescriptionChanged(title, description);
            _documentDelegate.FireTitleUpdated(title);
        }

        /// <summary>
        /// Lays out the child views and also performs deferred work: it re-applies a stored
        /// maximized index and reopens an editor after RestoreEditingWidget.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            int padding = 0;
            int headerHeight = 0;
            // No header height is reserved, so content starts at the top edge.
            double offset = headerHeight;
            if (this._dashboard != null)
            {
                padding = Theme.WidgetMargin;
            }
            if (this._flowLayout == null)
            {
                return;
            }

            // Export views give the flow layout the whole area, with no margin and no layout
            // limits.
            if (_isDashboardViewForExport)
            {
                MeasureView(_flowLayout, 0, offset, w, h - offset);
                return;
            }

            // Views at most Densify(500) wide get full-width tiles of 60 by 25 blocks. When the
            // delegate says height forces landscape, the flow turns horizontal with 25 by 60
            // blocks, unless width is also limited.
            this._limitFlowLayoutByWidth = w <= NativeUIUtility.Utility().Densify(500);
            this._limitFlowLayoutByHeight = _delegate.IsLandscapeModeRequired(h);

            if (_limitFlowLayoutByHeight && !_limitFlowLayoutByWidth)
            {
                _flowLayout.SetDirection(FlowLayoutDirection.Horizontal);
            }
            else
            {
                _flowLayout.SetDirection(FlowLayoutDirection.Vertical);
            }

            this.AdjustFlowLayoutInset();

            // The empty state's hint label appears only in edit mode when the delegate allows
            // adding visualizations.
            if (this._emptyState != null && !this._emptyState.IsHidden)
            {
                this.MeasureView(this._emptyState, padding, offset, w - padding * 2, h - (offset) - padding);
                Boolean showShowMeLabel = this._delegate.CanDashboardViewAddVisualization();
                if (this.IsEditing && showShowMeLabel)
                {
                    this._emptyState.UnhideShowMeLabel();
                }
                else
                {
                    this._emptyState.HideShowMeLabel();
                }
            }

            // Example with a margin of 10 on a 1000 by 800 view: the flow layout is placed at (10,
            // 10) with size 980 by 780.
            offset += padding;

            this.MeasureView(this._flowLayout, padding, offset, w - (padding * 2), h - (offset) - padding, 1);

            // An index stored by MaximizeWidgetAtIndex before the flow layout existed is applied
            // now, without animation.
            if (this._maximizedWidgetIndex != -1 && !_isMaximized)
            {
                this._flowLayout.MaximizeItem(this._maximizedWidgetIndex, false);
            }

            // Reopens the editor once: on the tile if its view exists, otherwise through the
            // creation flow when the document has data sources.
            if (this._editingWidget != null && this._editWidgetNeedsRestoring)
            {
                WidgetView widgetView = GetWidgetView(_editingWidget);
                if (widgetView != null)
                {
                    widgetView.EditWidget(this._editingWidget);
                }
                else if (_dashboard.DataSources != null && _dashboard.DataSources.Count > 0)
                {
                    NotifyWidgetCreated(this._editingWidget);
                }

                this._editWidgetNeedsRestoring = false;
            }

            // The watermark sits at the bottom right, sized Densify(200) by Densify(40), inset
            // twice the margin from the right edge, and is kept above the tiles.
            if (_watermark != null)
            {
                double watermarkWidth = NativeUIUtility.Utility().Densify(200);
                double watermarkHeight = NativeUIUtility.Utility().Densify(40);
                this.MeasureView(_watermark, (w - watermarkWidth) - padding * 2, h - watermarkHeight, watermarkWidth, watermarkHeight);
                _watermark.BringToFront();
            }
        }

        #endregion

        /// <summary>
        /// Shows progress while the delegate resolves catalog metadata for the widget, then opens
        /// the editor with it.
        /// </summary>
        private void NotifyWidgetCreated(Infragistics.ReportPlus.DashboardModel.Widget w)
        {
            ProgressHelper.ShowProgress(this);

            _delegate.ResolveMetadataItem(w.MetadataId, new ObjectBlock(o =>
                {
                    this.InternalNotifyWidgetCreated(w, (ICatalogItemMetadata)o);
                }));
        }

        IDataClientFactory CreateDataClientFactory()
        {
            return new DataClientFactoryImpl(ContextId);
        }

        /// <summary>
        /// Opens the editor for a widget not yet in the dashboard, and the delegate can cancel the
        /// opening. The save callback appends the edited widget at the count captured here and
        /// switches data sources if the editor changed them. It records undo/redo that restores
        /// both the widget list and the data sources.
        /// </summary>
        private void InternalNotifyWidgetCreated(Widget w, ICatalogItemMetadata itemMetadata)
        {
            ProgressHelper.HideProgress(this, false);

            WidgetEditorOpeningAction result = _delegate.WidgetEditorOpening(true, w);
            if (result != null && result.Cancel)
            {
                return;
            }

            _delegate.WidgetEditorOpened(true, w);

            int widgetIndex = this._widgets.Count;

            WidgetWrapper widget = new WidgetWrapper(ContextId, w, _dashboard);
            widget.ItemMetadata = itemMetadata;
            widget.ShowChangeDataSource = _delegate.ShowChangeDataSource();

            WidgetPutInEditMode(w);
            RPDashboardEditorView licensedView = new RPDashboardEditorView(CreateDataClientFactory(), ContextId, null, widget, this, _dashboard.DataSources, HasConflictedDashboard(),
                new ObjectBlock(updatedWidgetObject =>
                {
                    CPList origDataSources = null;
                    RemoveVisualizationFromStorage();
                    WidgetWrapper updatedWidget = (WidgetWrapper)updatedWidgetObject;
                    if (updatedWidget.UpdatedDataSources != null)
                    {
                        // The original list is copied before replacement so undo can put it back.
                        origDataSources = ArrayUtility.CopyCPList(_dashboard.DataSources);
                        _dashboard.DataSources = updatedWidget.UpdatedDataSources;
                    }
                    AddWidgetToDashboard(updatedWidget.Widget, widgetIndex);
                    this.Analytics.LogCreatedWidget(VisualizationHelper.UniqueIdentifier(updatedWidget.WidgetType));
                    this.Analytics.LogAddedWidget();
                    if (this._newDSType != null)
                    {
                        this.Analytics.LogUsedDataSource(this._newDSType);
                    }

                    AddUndoRedoChange(new ExecutionBlock(() =>
                    {
                        if (origDataSources != null)
                        {
                            _dashboard.DataSources = origDataSources;
                        }
                        DeleteWidgetFromDashboard(updatedWidget.Widget);
                    }), new ExecutionBlock(() =>
                    {
                        if (updatedWidget.UpdatedDataSources != null)
                        {
                            _dashboard.DataSources = updatedWidget.UpdatedDataSources;
                        }
                        AddWidgetToDashboard(updatedWidget.Widget, widgetIndex);
                    }));
                }),
                new ObjectExecutionBlock(() =>
                    {
                        return _delegate.WidgetEditorClosing(true, widget.Widget);
                    }),
                new ExecutionBoolBlock(saved =>
                {
                    RemoveVisualizationFromStorage();
                    this.CloseWidgetEditorView();
                    _delegate.WidgetEditorClosed(true, widget.Widget, saved);
                    // When the editor closes without saving and the delegate reports the dashboard
                    // was created from a file, the whole dashboard view is closed.
                    if (!saved && _delegate.CreatedFromFile())
                    {
                        _delegate.CloseDashboardView();
                    }
                })                
                );

            ShowWidgetEditorView(this, licensedView);
        }

        public void CloseWidgetEditorView()
        {
            // Embedded hosts close the editor themselves through the delegate; otherwise the modal
            // popup opened by ShowWidgetEditorView is closed by its id.
            if (RVUtility.Utility(ContextId).IsEmbeddedDashboardsEnabled())
            {
                _delegate.CloseWidgetEditorView();
            }
            else
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_editorPopupId, true);
            }
        }

        public void ApplyGlobalFilterChange(CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots)
        {
            this._delegate.ApplyGlobalFilterChange(result, oldSnapshot, newSnapshots);
        }

        public void ShowWidgetEditorView(CPViewBase relativeView, CPViewBase editorView)
        {
            // Embedded hosts show the editor themselves; otherwise a modal popup is opened and its
            // id kept for CloseWidgetEditorView.
            if (RVUtility.Utility(ContextId).IsEmbeddedDashboardsEnabled())
            {
                _delegate.ShowWidgetEditorView(editorView);
            }
            else
            {
                _editorPopupId = CPPopupManager.ShowModalDialogWithViewNoNavbar(relativeView, editorView, true);
            }
        }

        public void LoadValidDataSources(BoolForObjectBlock validDataSourceBlock)
        {
            // All tiles are refreshed only when the support object returns true.
            if (DataSourcesSupport.LoadValidDataSources(ContextId, this._dashboard, validDataSourceBlock))
            {
                this.RefreshWidgets();
            }
        }

        void MaximizedIndexChanged(int index)
        {
            _maximizedWidgetIndex = index;
            _delegate.MaximizedWidgetChanged();
        }

        private void EnsureSubViews()
        {
            // Creates the flow layout once per document load and wires this class as its data
            // source and edit delegate. Data loads start unless every wrapper already has data, a
            // resource or an error, as export copies do.
            if (this._dashboard != null && this._flowLayout == null)
            {
                this._flowLayout = new FlowLayoutView(ContextId);
                this._flowLayout.SetDataSource(this);
                this._flowLayout.SetEditDelegate(this);
                _flowLayout.IsEditable = _isEditing;
                // When the flow layout leaves the maximized state, the delegate is told the
                // maximized tile changed.
                _flowLayout.MaximzedStateChanged = new ExecutionBlock(() =>
                    {
                        this.MaximizedStateChanged();
                        if (!_flowLayout.IsMaximized)
                        {
                            _delegate.MaximizedWidgetChanged();
                        }                        
                    }
                );
                _flowLayout.MaximizedIndexChanged = new IntBlock(index =>
                {
                    this.MaximizedIndexChanged(index);
                });
                this.AddSubview(this._flowLayout);
                _pagingRegId = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().RegisterPagingContainer(this._flowLayout);
                this.ApplyCurrentTheme();

                if (!this.IsWidgetDataLoaded())
                {
                    LoadDataFromAllWidgets(false);
                }

                this.TriggerSizeChanged();
            }
        }

        public void DashboardSaved()
        {
            // Saving ends edit mode through EndEditMode, which clears the undo history, and then
            // snapshots the saved document.
            this._isEditing = false;
            this.EndEditMode();
            this._delegate.EditingStateChanged();
            UpdateLastSaved();
        }

        private void UpdateLastSaved()
        {
            _lastSavedDashboard = _dashboard.CloneDashboard();
            // After DashboardSaved, EndEditMode has just replaced the history, so the marker is
            // null and HasUnsavedChanges depends only on later undo steps.
            _lastSavedUndoRedoItem = _undoRedo.UndoStack.Count() > 0 ? (IUndoRedoItem)_undoRedo.UndoStack.Peek() : null;
        }

        public void DiscardChanges()
        {
            // Asks the host for a saved copy. The private overload falls back to the in-memory
            // snapshot, or to a new dashboard, when none comes back.
            this._delegate.LoadDashboardForDiscardingChanges(new ObjectBlock(o =>
            {
                this.DiscardChanges((IDashboardDocument)o);
            }));
        }

        private void DiscardChanges(IDashboardDocument newDashboard)
        {
            // Rebuilds wrappers, resets existing tile views, reloads all data without forcing a
            // refresh, clears undo and finally leaves edit mode. With the history cleared and no
            // saved marker, HasUnsavedChanges is false, so leaving edit mode prompts only if the
            // delegate asks for a prompt.
            if (newDashboard == null)
            {
                // fallback to in-memory last saved dashboard
                if (this._lastSavedDashboard != null)
                {
                    newDashboard = this._lastSavedDashboard;
                }
                else
                {
                    newDashboard = RVUtility.Utility(ContextId).CreateNewDashboard();
                }
            }

            this._dashboard = newDashboard;

            this._widgets = new CPList();

            int size = this._dashboard.Widgets.Count;


            for (int i = 0; i < size; ++i)
            {
                Widget w = (Widget)_dashboard.Widgets[i];

                this._widgets.Add(new WidgetWrapper(ContextId, w, this._dashboard));

                WidgetView view = GetWidgetView(w);
                if (view != null)
                {
                    view.ResetWidget(true);
                }
            }

            if (size == 0)
            {
                this.ShowEmptyState();
            }
            else
            {
                this.HideEmptyState();
            }
            
            this._flowLayout.Reset(false);

            if (this._globalFiltersGrid != null)
            {
                this._globalFiltersGrid.SetDashboard(this._dashboard, false);
            }

            this.Reload(false);

            this.ApplyCurrentTheme();

            this.ClearUndoRedo();
            this._lastSavedUndoRedoItem = null;
            _delegate.DashboardChangesDiscarded();
            _documentDelegate.FireDashboardDocumentChanged(this._dashboard);
            IsEditing = false;
        }

        private Boolean _isEditing;
        /// <summary>
        /// Setting the current value does nothing; a change runs the enter or exit logic. Setting
        /// false can leave the value true while the unsaved-changes prompt is open.
        /// </summary>
        public Boolean IsEditing { get => _isEditing; set { 
                if(_isEditing == value) { return; } 
                _isEditing = value; 
                UpdateEditingState(); } } 


        private void UpdateEditingState()
        {
            if (IsEditing)
            {
                EnterEditMode();
            }
            else
            {
                ExitEditMode();
            }
            _delegate.DashboardStateUpdated();
            _delegate.EditingStateChanged();
        }

        private void InternalEnterEditMode()
        {
            // Drops this dashboard's selection registration and makes tiles editable. Both the
            // setter path and WidgetPutInEditMode use it.
            RPSelectedWidgetViewManager.UnregisterDashboard(_widgetViewManagerId);

            if (_flowLayout != null)
            {
                _flowLayout.IsEditable = true;
            }
            _delegate.EnterEditMode();
        }

        private void EnterEditMode()
        {
            InternalEnterEditMode();

            // Embedded hosts get the first tile selected on entering edit mode.
            if (RVUtility.Utility(ContextId).IsEmbeddedDashboardsEnabled() && _widgets != null && _widgets.Count > 0)
            {
                WidgetWrapper firstWidget = (WidgetWrapper)_widgets[0];
                FlowLayoutItemView view = _flowLayout.GetFlowLayoutItem(firstWidget.Widget.Id);
                if (view is WidgetView)
                {
                    ((WidgetView)view).SelectWidget();
                }
            }
        }

        public void PromptForCloseAndContinue(ExecutionBlock continuation)
        {
            // With unsaved changes, or when the delegate wants a prompt, edit mode is kept on and
            // the delegate decides, receiving the continuation. Otherwise edit mode ends and the
            // continuation runs here.
            if (this.HasUnsavedChanges() || _delegate.ShouldPromptForUnsavedChanges())
            {
                _isEditing = true;
                this._delegate.PromptForUnsavedChanges(this, this._dashboard, continuation);
            }
            else
            {
                EndEditMode();
                if (continuation != null)
                {
                    continuation();
                }
            }
        }

        public Boolean CanUndo
        {
            get { return _undoRedo.CanUndo; }
        }

        public Boolean CanRedo
        {
            get { return _undoRedo.CanRedo; }
        }

        private void ExitEditMode()
        {
            this.PromptForCloseAndContinue(null);
        }

        private void EndEditMode()
        {
            // Makes tiles non-editable, lays out now and again after the theme's animation
            // duration, and discards the undo history.
            if (_flowLayout != null)
            {
                _flowLayout.IsEditable = false;
                _flowLayout.Reset(false);
            }

            _delegate.EndEditMode();

            Animate(CurrentTheme.AnimationDuration, new ExecutionBlock(() =>
                {
                    this.TriggerSizeChanged();
                }), null);

            this.TriggerSizeChanged();

            ClearUndoRedo();
        }

        private void ClearUndoRedo()
        {
            _undoRedo = UndoRedo.Create();
        }

        public Boolean HasUnsavedChanges()
        {
            // Example: a save with an empty history leaves a null marker, so one new edit makes
            // CanUndo and this true, and undoing it makes both false. With a marker set, changes
            // exist whenever the top of the stack is not that exact item. An empty stack with a
            // marker also counts as changed.
            if (_lastSavedUndoRedoItem == null)
            {
                return _undoRedo.CanUndo;
            }
            else if (_undoRedo.UndoStack.Count() > 0)
            {
                return (object)_lastSavedUndoRedoItem != _undoRedo.UndoStack.Peek();
            }
            
            return true;
        }

        public void ShowEmptyState()
        {
            // Created lazily with the theme background and laid out once; later calls only unhide
            // it. The delegate is told in both cases.
            if (this._emptyState == null)
            {
                this._emptyState = new CPEmptyStateView(ContextId, EMIcons.Icons().GetEmptyStateVisualizationsIcon(),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmtpyDashboardRepositoryTitle),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EmtpyDashboardRepositorySubTitle));

                this._emptyState.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
                this.AddSubview(this._emptyState);
                this.TriggerSizeChanged();
            }

            this._emptyState.IsHidden = false;

            this._delegate.EmptyStateChanged();
        }

        private void HideEmptyState()
        {
            if (this._emptyState != null)
            {
                this._emptyState.IsHidden = true;
            }
            _delegate.EmptyStateChanged();
        }

        public void Refresh()
        {
            Refresh(false);
        }

        public void Refresh(Boolean reloadAllWidgets)
        {
            // Reloading with refresh true asks the data layer for fresh data. reloadAllWidgets
            // also rebuilds the layout cells.
            this.Reload(true);
            Analytics.LogDashboardRefreshed();
            if (reloadAllWidgets)
            {
                this._flowLayout.Reset(false);
            }
        }

        public void RefreshWidgets()
        {
            this.Refresh();
        }

        public void RefreshWidget(String widgetId)
        {
            // Ignored when the id is not in the document.
            int widgetIndex = DashboardDocumentUtils.GetWidgetIndexById(this._dashboard, widgetId);
            if (widgetIndex >= 0)
            {
                this.RefreshWidgetDataAtIndex(widgetIndex);
            }
        }

        private void Reload(Boolean refresh)
        {
            if (this._globalFiltersGrid != null)
            {
                this._globalFiltersGrid.Reload(refresh);
            }
            LoadDataFromAllWidgets(refresh);
        }

        private void RefreshWidgetDataAtIndex(int widgetIndex)
        {
            // Global filter data is updated before the single tile reloads with refresh.
            if (this._globalFiltersGrid != null)
            {
                this._globalFiltersGrid.UpdateData(true);
            }
            LoadDataFromWidget(widgetIndex, true);
        }

        private void ShowThemePicker(CPPopupListViewCellBase cell)
        {
            // The document's theme id is first normalized to a known id so the current theme is
            // marked in the two-column thumbnail grid. Each choice applies the theme and records
            // undo, as SetDashboardTheme does.
            CPList themeIds = DashboardThemeManager.Manager(ContextId).GetThemeIds();

            _dashboard.ThemeId = DashboardThemeManager.Manager(ContextId).GetMatchingThemeId(_dashboard.ThemeId);

            CPList items = new CPList();

            for (int i = 0, itemsCount = themeIds.Count; i < itemsCount; i++)
            {
                String themeId = (String)themeIds[i];
                items.Add(new DashboardThemeThumbnailPopupListItem(ContextId, null, this._dashboard, themeId, themeId == _dashboard.ThemeId, new CancellableObjectBlock(o =>
                {
                    string oldTheme = this._dashboard.ThemeId;
                    string newTheme = (string)o;
                    if (oldTheme == null || !oldTheme.Equals(newTheme))
                    {
                        this.Analytics.LogDashboardChangedTheme(newTheme);
                    }
                    this.ApplyNewTheme(newTheme);
                    this.ApplyCurrentTheme();

                    AddUndoRedoChange(new ExecutionBlock(() =>
                    {
                        this.ApplyNewTheme(oldTheme);
                        this.ApplyCurrentTheme();
                    }), new ExecutionBlock(() =>
                    {
                        this.ApplyNewTheme(newTheme);
                        this.ApplyCurrentTheme();
                    }));                    

                    return true;
                })));
            }

            CPPopupManager.ShowGrid(cell, cell, items, 2, CPPopupPosition.BottomLeft, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardThemes),
                null);
        }

        private void WidgetDataError(int index, ReportPlusError error)
        {
            // Runs on the main thread. The error count grows even for an index that no longer
            // exists. A live wrapper loses its data and resource and keeps the error, and export
            // support and the tile view are told. Errors that mark the data source as unusable
            // remove it from the valid list.
            this._errorWidgetCount++;
            if (index < 0 || index >= this._widgets.Count)
            {
                return;
            }

            WidgetWrapper widget = (WidgetWrapper)this._widgets[index];
            if (widget == null)
            {
                return;
            }

            widget.Data = null;
            widget.Resource = null;
            widget.Error = error;

            ExportSupport.WidgetDataError(this._dashboard, this._widgets);

            if (IsInvalidDataSourceError(error, widget.Widget))
            {
                DataSourcesSupport.RemoveValidDatasource(_dashboard, widget.Widget);
            }

            WidgetView view = GetWidgetView(widget.Widget);
            if (view != null)
            {
                view.ErrorReceived(error);
            }
        }

        private Boolean IsInvalidDataSourceError(ReportPlusError error, Widget widget)
        {
            // Connection errors count only when the data source has public link support in the
            // current hosting mode; the resource item's data source is used when present.
            // Authentication and missing-client errors always count.
            if (error.ErrorCode == ReportPlusErrorCode.ConnectionError)
            {
                if (widget.DataSpec != null)
                {
                    string dataSourceId = widget.DataSpec.DataSourceItem.DataSourceId;
                    if (widget.DataSpec.DataSourceItem.ResourceItem != null)
                    {
                        dataSourceId = widget.DataSpec.DataSourceItem.ResourceItem.DataSourceId;
                    }

                    BaseDataSource dataSource = _dashboard.GetDataSource(dataSourceId);
                    return dataSource != null && DataLayerUtility.HasPublicLinkSupport(dataSource.Provider, global::Reveal.Sdk.SdkUtility.IsEmbedded());
                }

                return false;
            }
            else
            {
                return error.ErrorCode == ReportPlusErrorCode.NotAuthenticated ||
                       error.ErrorCode == ReportPlusErrorCode.NoClientFound;
            }
        }

        #region FlowLayoutViewDataSource

        public FlowLayoutItemView GetCell(FlowLayoutView flowLayout, int index)
        {
            // Reuses a cell queued under the widget id or builds a new WidgetView. A new view
            // starts in a loading state when the visualization needs data that has not arrived.
            WidgetWrapper widget = (WidgetWrapper)this._widgets[index];

            String widgetId = widget.Widget.Id;

            WidgetView cell = (WidgetView)flowLayout.DequeueReusableCell(widgetId);

            if (cell == null)
            {              
              
                cell = new WidgetView(CreateDataClientFactory(), ContextId, null, widget.WidgetType, widgetId,
                    widget.Data == null && VisualizationHelper.VisualizationRequiresData(widget.Widget), false);

                cell.WidgetViewManagerKey = _widgetViewManagerId;
                cell.WidgetClickedBlock = this.WidgetClickedBlock;
                cell.TooltipShowingBlock = this.TooltipShowingBlock;
                cell.WidgetLinkingBlock = this.WidgetLinkingBlock;
                cell.DashboardDelegate = this;
                cell.FeaturesDelegate = this;
                cell.DisableVizAnimations = _isDashboardViewForExport;
                cell.HideHeaderTools = _isDashboardViewForExport;
            }

            widget.ShowChangeDataSource = this._delegate.ShowChangeDataSource();
            cell.SetWidget(widget);

            // A lone tile is selected automatically, except in export views.
            if (this._widgets.Count == 1 && !_isDashboardViewForExport)
            {
                cell.SelectWidget();
            }

            if (_delegate != null)
            {
                _delegate.WillDisplayWidgetView(widget, cell);
            }

            return cell;
        }

        /// <summary>
        /// The layout grid is 60 by 60 blocks, and widget spans are expressed in these blocks.
        /// </summary>
        public int NumberOfHorizontalBlocksInFlowLayoutViewport()
        {
            // This number is already densified
            return 60;
        }

        public int NumberOfVerticalBlocksInFlowLayoutViewport()
        {
            // This number is already densified
            return 60;
        }

        public int NumberOfItemsInFlowLayout()
        {
            if (this._dashboard == null)
            {
                return 0;
            }

            return this._dashboard.Widgets.Count;
        }

        public int HorizontalBlocksForItemInFlowLayout(int index)
        {
            // Width is chosen in priority order: narrow view, landscape limit, auto layout, then
            // the widget's stored ColumnSpan.
            if (_limitFlowLayoutByWidth)
            {
                return _flowLayoutMaxWidth;
            }
            else if (_limitFlowLayoutByHeight)
            {
                return 25;
            }
            else if (this._dashboard.UseAutoLayout)
            {
                return GetAutoLayoutColSpan(index, this._dashboard.Widgets.Count);
            }
            return ((Widget)this._dashboard.Widgets[index]).ColumnSpan;
        }

        public static int GetAutoLayoutColSpan(int index, int widgetsCount)
        {
            // Splits the 60-block width by tiles per row: 1 for a single widget, 2 for 2 to 4, 3
            // for 5 or 6, and 4 for 7 or more. Full rows share the width evenly, and the tiles of
            // a last partial row split it among themselves. Example: 5 widgets give 3 per row, so
            // indexes 0 to 2 get 20 blocks each and indexes 3 and 4 get 30 each.
            double widgetsPerRow = 1; //widgetsCount == 1
            if (widgetsCount > 1 && widgetsCount < 5) //2-4
            {
                widgetsPerRow = 2;
            }
            if (widgetsCount > 4 && widgetsCount < 7) //5-6
            {
                widgetsPerRow = 3;
            }
            else if (widgetsCount >= 7)
            {
                widgetsPerRow = 4;
            }

            int numRows = (int)System.Math.Floor(widgetsCount / widgetsPerRow);
            int numFullWidgets = (int)(numRows * widgetsPerRow);
            int numPartialWidgets = widgetsCount - numFullWidgets;

            if (index < numFullWidgets)
            {
                return (int)(_flowLayoutMaxWidth / widgetsPerRow);
            }

            // Example: 3 widgets give 2 per row and one full row, so index 2 is alone in its row
            // and gets all 60 blocks.
            return _flowLayoutMaxWidth / numPartialWidgets;
        }

        public int VerticalBlocksForItemInFlowLayout(int index)
        {
            
            // Same priority as the width: 25 blocks tall when narrow, the full 60 when
            // height-limited, then auto layout, else RowSpan.
            if (_limitFlowLayoutByWidth)
            {
                return 25;
            }
            else if (_limitFlowLayoutByHeight)
            {
                return _flowLayoutMaxWidth;
            } else if (this._dashboard.UseAutoLayout)
            {
                return GetAutoLayoutRowSpan(index, this._dashboard.Widgets.Count);
            }
            return ((Widget)this._dashboard.Widgets[index]).RowSpan;
        }
        public static int GetAutoLayoutRowSpan(int index, int widgetsCount) {
            // One or two tiles take the full 60-block height; with more tiles each takes 30.
            if (widgetsCount <= 2)
            {
                return _flowLayoutMaxWidth;
            }
            return _flowLayoutMaxWidth / 2;
    }

        public int NewWidthForFlowLayoutItem(FlowLayoutView flowLayout, int width, int index)
        {
            // Called while the user resizes. The first call notes whether auto layout was on.
            // Turning it off copies the computed auto spans into the widgets, so the other tiles
            // keep their sizes.
            if (!_sizeChangeTurnedAutoLayoutOff) {
                _sizeChangeTurnedAutoLayoutOff = _dashboard.UseAutoLayout;
             }

            ChangeAutoLayout(false, true);

            // Spans below 10 blocks are raised to 10.
            width = System.Math.Max(width, 10);
            ((Widget)this._dashboard.Widgets[index]).ColumnSpan = width;
            return width;
        }

        public int NewHeightForFlowLayoutItem(FlowLayoutView flowLayout, int height, int index)
        {
            if (!_sizeChangeTurnedAutoLayoutOff) {
                _sizeChangeTurnedAutoLayoutOff = _dashboard.UseAutoLayout;
             }
            ChangeAutoLayout(false, true );
            height = System.Math.Max(height, 10);
            ((Widget)this._dashboard.Widgets[index]).RowSpan = height;
            return height;
        }

        private void ChangeAutoLayout(bool useAutoLayout, bool copyAutoSizesToWidgets)
        {
            // Does nothing when the value is unchanged. Turning auto layout off with copying
            // replaces the document's widget list with clones holding the auto spans and repoints
            // the wrappers. Undo restores the previous list object; redo restores the clones.
            if (useAutoLayout != this._dashboard.UseAutoLayout)
            {
                bool oldAutoLayoutValue = _dashboard.UseAutoLayout;
                bool newAutoLayoutValue = useAutoLayout;
                CPList oldWidgets = this._dashboard.Widgets;
                CPList newWidgets = new CPList();
                this._dashboard.UseAutoLayout = newAutoLayoutValue;
                if (!useAutoLayout && copyAutoSizesToWidgets)
                {
                    for (int i = 0; i < this._widgets.Count; i++ )
                    {
                        Widget newWidget = (Widget)((WidgetWrapper)this._widgets[i]).Widget.Clone();
                        newWidget.ColumnSpan = GetAutoLayoutColSpan(i, this._widgets.Count);
                        newWidget.RowSpan = GetAutoLayoutRowSpan(i, this._widgets.Count);
                        newWidgets.Add(newWidget);
                    }
                    this._dashboard.Widgets = newWidgets;
                    UpdateWrapperWidgets();
                }
                _flowLayout.Reset(true);
                AddUndoRedoChange(new ExecutionBlock(() =>
                {
                    this._dashboard.UseAutoLayout = oldAutoLayoutValue;
                    if (copyAutoSizesToWidgets) {
                        this._dashboard.Widgets = oldWidgets;
                        UpdateWrapperWidgets();
                    }
                    _flowLayout.Reset(true);
                }), new ExecutionBlock(() =>
                {
                    this._dashboard.UseAutoLayout = newAutoLayoutValue;
                    if (copyAutoSizesToWidgets)
                    {
                        this._dashboard.Widgets = newWidgets;
                        UpdateWrapperWidgets();
                    }
                    _flowLayout.Reset(true);
                }));
            }
        }

        private void UpdateWrapperWidgets()
        {
            // Repoints each wrapper at the document widget with the same index, which relies on
            // the two lists having the same order and length.
            int size = this._dashboard.Widgets.Count;
            for (int i = 0; i < size; ++i)
            {
                Widget w = _dashboard.Widgets[i] as Widget;
                ((WidgetWrapper)this._widgets[i]).Widget = w;
            }
        }

        public void FinishedResizingItem(FlowLayoutView flowLayout, int item, int fromWidth, int fromHeight, int toWidth, int toHeight)
        {
            // A plain resize records its own undo step that resizes back. When the resize switched
            // off auto layout, ChangeAutoLayout already recorded the undo step, so the delegate is
            // told instead. The flag is reset for the next resize.
            if (!_sizeChangeTurnedAutoLayoutOff)
            {
                AddUndoRedoChange(new ExecutionBlock(() =>
                {
                    _flowLayout.ResizeItem(item, toWidth, toHeight, fromWidth, fromHeight, true);
                }), new ExecutionBlock(() =>
                {
                    _flowLayout.ResizeItem(item, fromWidth, fromHeight, toWidth, toHeight, true);
                }));
            }
            else
            {
                this._delegate.SizeChangeTurnedOffAutoLayout();
            }

            _sizeChangeTurnedAutoLayoutOff = false;
            
            Analytics.LogDashboardChangedLayout();
        }

        public int MoveFlowLayoutItemTo(FlowLayoutView flowLayout, int from, int to)
        {
            // Moves the widget and its wrapper the same way so indexes stay aligned, and returns
            // the destination index.
            Widget widget = (Widget)this._dashboard.Widgets[from];
            this._dashboard.RemoveWidgetAt(from);
            this._dashboard.InsertWidget(to, widget);

            object wrapper = this._widgets[from];
            this._widgets.RemoveAt(from);
            this._widgets.Insert(to, wrapper);
            NotifyWidgetMoved(from, to);
            return to;
        }

        public void AddDocumentDelegate(DashboardViewDocumentDelegate d)
        {
            this._documentDelegate.AddDelegate(d);
        }

        public void RemoveDocumentDelegate(DashboardViewDocumentDelegate d)
        {
            this._documentDelegate.RemoveDelegate(d);
        }

        private void NotifyWidgetUpdated(Infragistics.ReportPlus.DashboardModel.Widget widget)
        {
            this._documentDelegate.FireWidgetUpdated(widget);
        }

        private void NotifyWidgetDeleted(int index)
        {
            this._delegate.WidgetDeleted();
            this._documentDelegate.FireWidgetDeleted(index);
        }

        private void NotifyWidgetAdded(Infragistics.ReportPlus.DashboardModel.Widget widget, int index)
        {
            this._delegate.WidgetAdded(widget);
            this._documentDelegate.FireWidgetAdded(widget, index);
        }

        private void NotifyWidgetMoved(int from, int to)
        {
            this._documentDelegate.FireWidgetMoved(from, to);
        }

        public void FinishedMovingItem(FlowLayoutView flowLayout, int from, int to)
        {

            // Undo asks the flow layout to move the tile from the destination back to the source
            // index.
            AddUndoRedoChange(new ExecutionBlock(() =>
            {
                _flowLayout.MoveItem(to, from, true);
            }), new ExecutionBlock(() =>
            {
                _flowLayout.MoveItem(from, to, true);
            }));
        }

        /// <summary>
        /// True when the current resize gesture started with auto layout on.
        /// </summary>
        private bool _sizeChangeTurnedAutoLayoutOff;

        private bool CanVisualizationsResize()
        {
            // Resizing is offered only in the full grid: not when the view is narrow,
            // landscape-limited or maximized.
            return !(_limitFlowLayoutByWidth || _limitFlowLayoutByHeight || _isMaximized);
        }

        #endregion

        public bool IsFlowLayoutItemResizable(FlowLayoutView flowLayout, int index)
        {
            return CanVisualizationsResize();
        }

        public bool IsFlowLayoutItemMovable(FlowLayoutView flowLayout, int index)
        {
            return true;
        }

        public void WidgetClickedAtIndex(int index)
        {
            // Tiles with a maximize-click link follow its first action. A linked dashboard is
            // offered to the host's linking block first, and the visualization links it itself if
            // the host does not handle it. External URLs open in addition to maximizing, and tiles
            // without a link just maximize.
            Widget widget = (Widget)this._dashboard.Widgets[index];
            Boolean hasDashboardLink = DashboardLinkingHelper.HasMaximizeDashboardLink(widget);
            Infragistics.ReportPlus.DashboardModel.Action action = null;
            DashboardActionTriggerType trigger = DashboardActionTriggerType.OnDataPointClick;
            if (hasDashboardLink)
            {
                trigger = widget.ActionsModel.Trigger;
                action = widget.ActionsModel.Actions[0];
            }

            if (hasDashboardLink && action.Type == DashboardActionTargetType.LinkedDashboard)
            {
                bool handled = false;
                if (this._widgetLinkingBlock != null)
                {
                    // The host may hand back a target dashboard later through the callback, which
                    // then shows the link popup.
                    handled = this.WidgetLinkingBlock(action, null, new DoubleObjectBlock((targetDashboard, continueBlock) =>
                    {
                        this.RetrievedDashboardForLinking((IDashboardDocument)targetDashboard, index, action, trigger, (ObjectBlock)continueBlock);
                    }));
                }

                if (!handled)
                {
                    this.GetWidgetView(widget).GetViz().LinkDashboard(action, trigger, null, null, -1, null);
                }
            }
            else
            {
                if (hasDashboardLink && action.Type == DashboardActionTargetType.ExternalUrl)
                {
                    NativeUIUtility.Utility().OpenUrl(action.Url);
                }
                this.MaximizeWidgetAtIndex(index);
                Analytics.LogMaximizedWidget();
            }
        }

        private void RetrievedDashboardForLinking(IDashboardDocument targetDashboard, int index, Infragistics.ReportPlus.DashboardModel.Action action,
            DashboardActionTriggerType trigger, ObjectBlock continueBlock)
        {
            // A null target from the host ends the link without any popup.
            if (targetDashboard == null)
            {
                return;
            }

            DashboardLinkingHelper.CreateDashboardLinkPopup(
                        this._dashboard, targetDashboard, action, trigger, null, null, -1, null, null, continueBlock);
        }

        private void MaximizeWidgetWithId(String widgetId)
        {
            int index = GetWidgetIndexById(widgetId);
            if (index >= 0)
            {
                this.MaximizeWidgetAtIndex(index);
            }
        }

        public void MaximizeWidgetAtIndex(int index)
        {
            // Before the flow layout exists, the index is only stored. A previously maximized tile
            // is minimized without animation before the new one is maximized.
            if (this._flowLayout == null)
            {
                this._maximizedWidgetIndex = index;
                return;
            }

            int previousMaximizedWidget = this._maximizedWidgetIndex;

            if (index < 0 )
            {
                this._maximizedWidgetIndex = -1;
                this._flowLayout.Minimize(_supportsFlowLayoutAnimations);
            }
            else
            {
                if (previousMaximizedWidget >= 0)
                {
                    this._flowLayout.Minimize(false);
                }

                this._maximizedWidgetIndex = index;
                this._flowLayout.MaximizeItem(index, _supportsFlowLayoutAnimations);
            }
        }

        public void Minimize()
        {
            // The flag is cleared first so UpdateMaximizedState restores scrolling and paging. The
            // flow layout minimizes once the delegate finishes its header update; without a flow
            // layout, only the stored index is cleared.
            _isMaximized = false;
            if (this._flowLayout != null)
            {
                UpdateMaximizedState(new ExecutionBlock(() =>
                {
                    this._flowLayout.Minimize(_supportsFlowLayoutAnimations);
                }));
            }
            else
            {
                this._maximizedWidgetIndex = -1;
            }
        }

        private void MaximizedStateChanged()
        {
            // Flow layout callback that copies its maximized flag here and updates the surrounding
            // state with an empty completion.
            _isMaximized = _flowLayout.IsMaximized;
            UpdateMaximizedState(new ExecutionBlock(() => { }));
        }

        private void UpdateMaximizedState(ExecutionBlock onUpdateHeaderComplete)
        {
            // Applies maximized or normal mode around the flow layout. While maximized, scrolling
            // and paging are off, filters are limited to those bound to the tile, and existing
            // tile views are told the new state. A maximized tile with no filter bindings hides
            // the global filters. Restoring resets the index to -1.
            if (_isMaximized)
            {
                _flowLayout.Disable();
            }
            else
            {
                _flowLayout.Enable();
            }

            Boolean canScroll = !this._isMaximized;
            this._flowLayout.SetCanScroll(canScroll);
            this._flowLayout.SetScrollBarVisiblitity(canScroll, canScroll);
            _widgetHidesGlobalFilters = false;

            if (this._globalFiltersGrid != null)
            {
                this._globalFiltersGrid.DisplayWidgetBoundFiltersOnly = this._isMaximized;
            }

            if (_isMaximized)
            {
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().UnregisterPagingContainer(_pagingRegId);
                // Reads the index set through MaximizedIndexChanged or MaximizeWidgetAtIndex.
                Widget widget = (Widget)this._dashboard.Widgets[_maximizedWidgetIndex];
                if (widget.DataSpec.Bindings == null || widget.DataSpec.Bindings.Bindings.Count == 0)
                {
                    _widgetHidesGlobalFilters = true;
                }
                else if (_globalFiltersGrid != null)
                {
                    _globalFiltersGrid.Refresh();
                }
            }
            else
            {
                _maximizedWidgetIndex = -1;
                if (this._globalFiltersGrid != null)
                {
                    this._globalFiltersGrid.Refresh();
                }
                _pagingRegId = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().RegisterPagingContainer(this._flowLayout);
            }

            _delegate.MaximizeStateChanging(_isMaximized, _supportsFlowLayoutAnimations, onUpdateHeaderComplete);

            int size = this._dashboard.Widgets.Count;

            for (int i = 0; i < size; ++i)
            {
                Widget w = _dashboard.Widgets[i] as Widget;

                WidgetView view = GetWidgetView(w);

                if (view != null)
                {
                    view.WidgetStateChanged(this._isMaximized);
                }
            }

            _delegate.DashboardStateUpdated();
        }

        #region Refresh Data for All Widgets
        /*
        ** Refresh Data for All Widgets
        */

        private void NotifyWidgetsRetrievingData()
        {
            // Resets both counters before a full reload so DataReceived fires for this round.
            this._loadedWidgetCount = 0;
            this._errorWidgetCount = 0;

            for (int i = 0; i < this._widgets.Count; i++)
            {
                NotifyWidgetRetrievingData(i);
            }
        }

        private void NotifyWidgetRetrievingData(int index)
        {
            WidgetWrapper widget = (WidgetWrapper)this._widgets[index];
            // Clears the previous result so IsWidgetDataLoaded sees the tile as pending, and puts
            // the tile into its loading state.
            widget.Data = null;
            widget.Resource = null;
            widget.Error = null;
            WidgetView view = GetWidgetView(widget.Widget);
            if (view != null)
            {
                view.RetrievingData(true);
            }
        }

        private void WidgetResourceReceived(int index, ResourceResult resource)
        {
            WidgetWrapper widget = (WidgetWrapper)this._widgets[index];
            widget.Resource = resource;
            widget.Error = null;
            WidgetView view = GetWidgetView(widget.Widget);
            if (view != null)
            {
                view.ResourceReceived();
            }
        }

        #endregion

        public string CategoryGroupingSeparator => _delegate.CategoryGroupingSeparator;

        private CPThemeColor _overrideBackgroundColor;

        public CPThemeColor OverrideBackgroundColor {
            get => _overrideBackgroundColor;
            set => _overrideBackgroundColor = value;
        }

        public void ApplyCurrentTheme()
        {
            // An override colour wins over the theme's dashboard background; the delegate then
            // applies the theme to surrounding views.
            DashboardTheme theme = this.Theme;

            if(OverrideBackgroundColor != null)
            {
                this.SetBackgroundColor(OverrideBackgroundColor.Native);
            }
            else
            {
                this.SetBackgroundColor(theme.ResolveNativeColor(theme.DashboardBackgroundColor));
            }

            this._delegate.ApplyTheme(theme);
        }

        private void AdjustFlowLayoutInset()
        {
            // Chooses the bottom inset: the editing inset when tiles can be resized in edit mode,
            // zero when maximized, else the view's BottomInset. The flow layout is updated only
            // when the value differs from the last one applied.
            double newInset = this.BottomInset;

            if (_isEditing && this.CanVisualizationsResize())
            {
                newInset = this._flowLayoutBottomInset;
            }
            else if (_isMaximized)
            {
                newInset = 0;
            }

            if (newInset != this._currentInset)
            {
                this._flowLayout.SetInsets(0, 0, newInset, 0);
                this._flowLayout.Refresh(false);
                this._currentInset = newInset;
            }
        }

        private double _currentInset;

        public void ApplyNewTheme(String themeName)
        {
            // Updates the theme id on the document and on each wrapper and tells existing tile
            // views. ApplyCurrentTheme handles the background.
            this._dashboard.ThemeId = themeName;
            for (int i = 0, widgetsCount = this._widgets.Count; i < widgetsCount; i++)
            {
                WidgetWrapper widget = (WidgetWrapper)this._widgets[i];
                widget.ThemeId = themeName;

                if (this._flowLayout != null)
                {
                    WidgetView view = GetWidgetView(widget.Widget);
                    if (view != null)
                    {
                        view.ThemeUpdated();
                    }
                }
            }
        }


        public Boolean IsWidgetDataLoaded()
        {
            // True when every wrapper other than a text box holds data, a resource or an error. An
            // empty list counts as loaded.
            Boolean dataLoaded = true;
            for (int i = 0; i < this._widgets.Count; i++)
            {
                WidgetWrapper widget = (WidgetWrapper)this._widgets[i];
                Boolean rawDataText = widget.Widget.DataSpec is TextBoxDataSpec;
                if (!rawDataText && widget.Data == null && widget.Resource == null && widget.Error == null)
                {
                    dataLoaded = false;
                    break;
                }
            }

            return dataLoaded;
        }

        internal void ApplyUndoRedoToGlobalFilters(CPList result, CPList snapshots)
        {
            // Replays a set of filter snapshots. Each filter is replaced in the document, the
            // delegate receives clones of the applied filters, and the affected widgets reload.
            CPList updatedFilters = new CPList();
            for (int i = 0, snapshotCount = snapshots.Count; i < snapshotCount; i++)
            {
                FilterInfoSnapshot snapshot = (FilterInfoSnapshot)snapshots[i];
                GlobalFilter updatedFilter = (GlobalFilter)snapshot.GetFilter();
                FiltersUtility.Utility(ContextId).ReplaceGlobalFilter(this._dashboard.GlobalFilters, updatedFilter);
                updatedFilters.Add(updatedFilter.Clone());
                if (_globalFiltersGrid != null)
                {
                    _globalFiltersGrid.OnApplyFilter(snapshot);
                }
            }

            _delegate.DashboardFiltersUpdated(updatedFilters);
            UpdateWidgetData(result);
        }

        internal void ApplyUndoRedoToGlobalFilter(CPList result, FilterInfoSnapshot snapshot)
        {
            FiltersUtility.Utility(ContextId).ReplaceGlobalFilter(this._dashboard.GlobalFilters, (GlobalFilter)snapshot.GetFilter());
            if (_globalFiltersGrid != null)
            {
                _globalFiltersGrid.OnApplyFilter(snapshot);
            }
            UpdateWidgetData(result);
        }

        public void UpdateWidgetData(CPList widgets)
        {
            // Puts each listed widget's tile into a loading state and reloads its data without
            // refresh, matching widgets by id.
            for (int i = 0; i < widgets.Count; i++)
            {
                Widget widget = (Widget)widgets[i];
                WidgetView widgetView = GetWidgetView(widget);
                if (widgetView != null)
                {
                    widgetView.RetrievingData(true);
                }
                GetDataForWidget(widget, false);
            }
        }

        internal WidgetView GetViewForWidgetWithId(string widgetId)
        {
            FlowLayoutItemView item = _flowLayout.GetFlowLayoutItem(widgetId);

            if (!(item is WidgetView))
            {
                return null;
            }

            return (WidgetView)item;
        }

        internal double GetContentHeight()
        {
            return _flowLayout.GetContentHeight();
        }

        public void ShowOnBoardingForMaximizedWidget()
        {
            WidgetView view = GetWidgetView(GetMaximizedWidget());
            if (view != null)
            {
                view.ShowOnBoardingBalloons();
            }
        }

        internal void ScrollTo(double x, double y)
        {
            _flowLayout.ScrollTo(x, y);
        }

        WidgetView GetWidgetView(Widget widget)
        {
            // Returns the cell only when it currently shows this widget's id, since cells are
            // reused and may hold another widget.
            FlowLayoutItemView item = _flowLayout.GetFlowLayoutItem(widget.Id);

            if (item != null)
            {
                WidgetView widgetView = (WidgetView)item;
                string widgetViewId = widgetView.GetWidgetId();

                if (widgetViewId != null && widgetViewId.Equals(widget.Id))
                {
                    return widgetView;
                }
            }

            return null;
        }

        private Boolean CheckDataLoadingForWidget(Widget widget, int index)
        {
            // The delegate can block a widget's data request with an error state. The tile then
            // shows that message, or a default text, and its visualization is disabled.
            WidgetErrorState errorState = _delegate.WidgetDataRequesting(widget);
            if (errorState != null)
            {
                WidgetDataError(index, new ReportPlusError(errorState.ErrorMessage == null ? "No description" : errorState.ErrorMessage));
                ((WidgetWrapper)_widgets[index]).IsVisualizationDisabled = true;
                return false;
            }

            return true;
        }

        private void WidgetDataReceived(int index, IDataTableResult data, Boolean refresh)
        {
            // Runs on the main thread. Example: with 3 wrappers and no errors, the third success
            // brings the count to 3 and the delegate's DataReceived fires. Indexes past the
            // wrapper list still count but are otherwise ignored.
            this._loadedWidgetCount++;

            if (this._widgets.Count <= index)
            {
                return;
            }

            WidgetWrapper widget = (WidgetWrapper)this._widgets[index];
            widget.Data = data;
            widget.Error = null;

            WidgetView view = GetWidgetView(widget.Widget);
            if (view != null)
            {
                view.DataReceived(refresh);
            }

            ExportSupport.WidgetDataReceived(this._dashboard, this._widgets);

            if (this._loadedWidgetCount >= this._widgets.Count)
            {
                this.FireDataReceivedEvent();
            }


        }

        private void FireDataReceivedEvent()
        {
            _delegate.DataReceived();
        }

        DashboardExportSupport ExportSupport
        {
            get
            {
                // Created on first use; Unload disposes of it.
                if (this._exportSupport == null)
                {
                    this._exportSupport = new DashboardExportSupport(this);
                }
                return this._exportSupport;
            }
        }

        private DashboardViewDataSourcesSupport DataSourcesSupport
        {
            get
            {
                if (this._dataSourcesSupport == null)
                {
                    this._dataSourcesSupport = new DashboardViewDataSourcesSupport();
                }
                return this._dataSourcesSupport;
            }
        }

        public void ExportDashboard()
        {
            CPViewBase relativeView = this._delegate.GetRelativeViewForExporting();
            ExportSupport.ExportDashboard(relativeView, this._dashboard);
        }

        public Widget GetMaximizedWidget()
        {
            // Null unless a tile is maximized.
            if (this._isMaximized)
            {
                return (Widget)this._dashboard.Widgets[this._maximizedWidgetIndex];
            }
            return null;
        }

        public void ExportMaximizedWidgetToExcel()
        {
            Widget widget = GetMaximizedWidget();
            if (widget == null)
            {
                return;
            }

            WidgetView view = GetWidgetView(widget);
            if (view == null)
            {
                return;
            }

            ExportSupport.ExportWidgetDataToExcel(view.WidgetWrapper);
        }

        public void ExportDashboardData(String format)
        {
            this.ExportSupport.ExportDashboardData(this._dashboard, this._widgets, false, format);
        }

        public void TriggerExportDashboardData(RPExportDashboardObject dashboardData)
        {
            _delegate.ViewTriggeredExportDashboardData(this, dashboardData);
        }

        public void ExportImage()
        {
            ExportImageWithCallback(new ObjectBlock(img =>
            {
                this.Delegate.ViewTriggeredExportImage(this, (System.Windows.Media.Imaging.BitmapSource)img, this._dashboard.Title,
                    this.CurrentWidth, this.CurrentHeight);

            }));
            this.Analytics.LogDashboardExportedToImage();
        }

        private void ExportImageWithCallback(ObjectBlock gotImageCallback)
        {
            // The selected tile's resize handle is hidden for the screenshot and shown again
            // afterwards. The delegate is told when capture starts and ends.
            this._delegate.DashboardExportImageStarting();
            int selectedIndex = this._widgets == null || this._widgets.Count == 0 ? -1 : this._flowLayout.GetSelectedIndex();
            if (selectedIndex != -1)
            {
                this._flowLayout.HideResizeHandle();
            }
            _isExportingImage = true;
            NativeUIUtility.Utility().TakeScreenshot(this, false, new ObjectBlock(img =>
            {
                _isExportingImage = false;
                gotImageCallback(img);
                if (selectedIndex != -1)
                {
                    this._flowLayout.ShowResizeHandle(selectedIndex);
                }
                this._delegate.DashboardExportImageFinished();
            }));
        }

        #region Export specific logic
        /*
        ** Export specific logic
        */

        internal WidgetWrapper GetWidget(int index)
        {
            return (WidgetWrapper)this._widgets[index];
        }

        internal CPList GetWidgets()
        {
            return _widgets;
        }

        internal double GetFlowLayoutContentHeight()
        {
            return _flowLayout.GetContentHeight();
        }

        internal DashboardLayoutView CreateDashboardViewForExport(CPViewBase container, String exportFormat, int widgetIndex)
        {
            // Builds an off-screen copy of this dashboard at export capture size, reusing copies
            // of the loaded wrappers so nothing is fetched again. A negative index exports the
            // whole dashboard sharing this document. Otherwise a cloned document holding only that
            // widget is used and its tile is maximized.
            container.SizeChanged(NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_WIDTH), NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_HEIGHT));
            IDashboardLayoutViewContainer viewContainer = _delegate.CreateExportView();
            DashboardLayoutView dView = viewContainer.DashboardLayoutView;

            if (widgetIndex < 0)
            {
                CPList widgets = new CPList();
                for (int i = 0; i < this._widgets.Count; i++)
                {
                    widgets.Add(((WidgetWrapper)this._widgets[i]).CopyForExport(this._dashboard, (Infragistics.ReportPlus.DashboardModel.Widget)this._dashboard.Widgets[i]));
                }
                // Wrappers are assigned before the dashboard so that LoadWidgets in export mode
                // keeps them.
                dView._widgets = widgets;
                viewContainer.SetDashboard(this._dashboard);
            }
            else
            {
                IDashboardDocument dashboard = this._dashboard.CloneDashboard();
                CPList widgets = new CPList();
                Infragistics.ReportPlus.DashboardModel.Widget widget = (Infragistics.ReportPlus.DashboardModel.Widget)dashboard.Widgets[widgetIndex];
                widgets.Add(widget);
                dashboard.Widgets = widgets;
                CPList wrappers = new CPList();
                wrappers.Add(((WidgetWrapper)this._widgets[widgetIndex]).CopyForExport(dashboard, widget));
                dView._widgets = wrappers;
                viewContainer.SetDashboard(dashboard);
                dView.MaximizeWidgetWithId(widget.Id);
            }

            // Once the view is built, tiles whose wrapper has no table data are told about an
            // existing resource or error, since no data callback will arrive for them.
            NativeThreadUtility.RunLaterOnMainThread(0, new ExecutionBlock(() =>
            {
                for (int i = 0; i < dView._widgets.Count; i++)
                {
                    WidgetWrapper wrapper = (WidgetWrapper)dView._widgets[i];
                    WidgetView widgetView = dView.GetWidgetView(((WidgetWrapper)dView._widgets[i]).Widget);
                    if (widgetView != null && wrapper.Data == null)
                    {
                        if (wrapper.Resource != null)
                        {
                            widgetView.ResourceReceived();
                        }
                        else if (wrapper.Error != null)
                        {
                            widgetView.ErrorReceived(wrapper.Error);
                        }
                    }
                }
            }));

            container.AddSubview(viewContainer);
            double width = NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_WIDTH);
            // The container is placed at a negative y equal to the capture width, above its
            // visible area.
            container.MeasureView(viewContainer, 0, -width, width, NativeUIUtility.Utility().Densify(ExportUtility.CAPTURE_HEIGHT));
            return dView;
        }

        public void PrepareForSavingDashboard()
        {
            // Rebuilds the document's widget list from the wrappers before saving.
            AddModifiedWidgetsToDashboard();
        }

        public override void Unload()
        {
            base.Unload();
            if (this._flowLayout != null)
            {
                this._flowLayout.Unload();
            }

            CPFocusManager focusManager = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();
            if (focusManager != null)
            {
                focusManager.UnregisterPagingContainer(_pagingRegId);
            }

            if (_exportSupport != null)
            {
                _exportSupport.Unload();
                _exportSupport = null;
            }

            if (_delegate != null)
            {
                _delegate.ViewUnloaded();
            }

            RPSelectedWidgetViewManager.UnregisterDashboard(_widgetViewManagerId);
        }

        private void AddModifiedWidgetsToDashboard()
        {
            this._dashboard.Widgets = new CPList();
            for (int i = 0; i < this._widgets.Count; i++)
            {
                WidgetWrapper wrapper = (WidgetWrapper)this._widgets[i];
                // Raw data tiles are saved with the visualization settings they started with.
                if (wrapper.WidgetType == VisualizationType.RawData)
                {
                    wrapper.Widget.VisualizationSettings = wrapper.InitialVisualizationSettings;                        
                }
                this._dashboard.AddWidget(wrapper.Widget);
            }
            
        }

        private void RemoveVisualizationFromStorage()
        {
            // Deletes the stored backup for the widget being edited and clears the editing state.
            this._delegate.DeleteVisualizationBackup(_dashboard.Identifier, this._editingWidgetId);
            this._editingWidgetId = null;
            this._editingWidget = null;
            this._delegate.DashboardStateUpdated();
        }

        #endregion

        #region Refersh Data for a single widget
        /*
        ** Refersh Data for a single widget
        */

        public void GlobalFiltersUpdatedWhileInViewMode()
        {
            this._delegate.GlobalFiltersUpdatedWhileInViewMode();
        }

        #endregion                


        #region DataClientFactory
        private void LoadDataFromAllWidgets(Boolean refresh)
        {
            // Marks all tiles as loading, then requests data for each document index.
            NotifyWidgetsRetrievingData();
            GetDataFromAllWidgetsFromDataLayer(refresh);
        }

        private void LoadDataFromWidget(int widgetIndex, Boolean refresh)
        {
            NotifyWidgetRetrievingData(widgetIndex);
            GetDataForWidgetFromDataLayer(widgetIndex, refresh);
        }

        private void GetDataFromAllWidgetsFromDataLayer(Boolean refresh)
        {
            int size = this._dashboard.Widgets.Count;

            for (int i = 0; i < size; ++i)
            {
                GetDataForWidgetFromDataLayer(i, refresh);
            }
        }

        private void GetDataForWidgetFromDataLayer(int index, Boolean refresh)
        {
            Widget widget = (Widget)this._dashboard.Widgets[index];
            // Widgets whose OAuth data source is unavailable get a not-authenticated error
            // carrying the data source id instead of a request.
            string dsId = DataSourcesSupport.GetUnavailableOAuthDsForWidget(widget);
            if (dsId == null)
            {
                this.GetDataForWidget(widget, index, refresh);
            }
            else
            {
                ReportPlusError error = new ReportPlusError(ReportPlusErrorCode.NotAuthenticated, "",
                    null);
                error.AddAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID, dsId);
                NotifyWidgetErrorReceived(index, error);
            }
        }

        private void GetDataForWidget(Widget widget, int index, Boolean refresh)
        {
            // Widgets that need no data report a null result at once. Others pass the delegate
            // check first, then load a resource when the data source item has an asset or its
            // render mode is "Report", or tabular data otherwise.
            if (VisualizationHelper.VisualizationRequiresData(widget))
            {
                if (!this.CheckDataLoadingForWidget(widget, index))
                {
                    return;
                }

                bool hasAsset = widget.DataSpec.DataSourceItem.HasAsset;
                string renderMode = (string)widget.DataSpec.DataSourceItem.Parameters.GetObjectValue(EngineConstants.RenderModePropertyName);
                bool isReportMode = renderMode != null && renderMode.Equals("Report");

                // using resource
                if (hasAsset || isReportMode)
                {
                    this.LoadResourceForIndex(_dashboard, widget, index, refresh);
                }
                else
                {
                    // using tabular data
                    this.LoadDataForIndex(index, refresh);
                }
            }
            else
            {
                this.NotifyWidgetDataReceived(index, null, refresh);
            }
        }

        private void GetDataForWidget(Widget widget, Boolean refresh)
        {
            // Loads data at each index whose widget has the same id. Insertion paths use it
            // because they hold the widget rather than its index.
            int size = this._dashboard.Widgets.Count;

            for (int i = 0; i < size; ++i)
            {
                if (((Widget)this._dashboard.Widgets[i]).Id == widget.Id)
                {
                    GetDataForWidget(widget, i, refresh);
                }
            }
        }

        void LoadResourceForIndex(IDashboardDocument dashboard, Widget widget, int index, Boolean refresh)
        {
            this.WidgetDataRequested(widget);

            // Both callbacks go through the main-thread helpers and clear the wrapper's request
            // task.
            DataClientFactory.DataClient(dashboard, widget).LoadResource(dashboard, widget, refresh, new ObjectBlock(o =>
                {
                    ResourceResult data = (ResourceResult)o;
                    this.NotifyWidgetResourceReceived(index, data);
                    WidgetDataRequestFinished(widget);
                }),
                new DataLayerErrorBlock(
                    delegate (ReportPlusError e)
                    {
                        ReportPlusError error = e;
                        logger.Info("Load resource failed with error: {}", error);
                        this.NotifyWidgetErrorReceived(index, error);
                        WidgetDataRequestFinished(widget);
                    }
                )
            );
        }

        private void WidgetDataRequested(Widget widget)
        {

        }

        private void WidgetDataRequestFinished(Widget widget)
        {
            // Looks the index up again by id, since the widget may have moved while the request
            // ran.
            int? index = this.GetWidgetIndex(widget);
            WidgetWrapper wrapper = index == -1 ? null : this.GetWidget((int)index);
            if (wrapper != null)
            {
                wrapper.CurrentDataRequestTask = null;
            }
        }

        void LoadDataForIndex(int index, Boolean refresh)
        {
            // Stores the request's task on the wrapper when one exists at this index. Asset
            // visualizations also load a resource derived from the returned table, at the same
            // tile index.
            WidgetWrapper wrapper = this._widgets == null || this._widgets.Count <= index ? null : (WidgetWrapper)this._widgets[index];
            Widget widget = (Widget)this._dashboard.Widgets[index];

            this.WidgetDataRequested(widget);

            TaskHandle task = DataClientFactory.DataClient(this._dashboard, widget).LoadDataForWidget(this._dashboard, widget, null, refresh,
                new DataLayerWidgetSuccessBlock(delegate (IDataTableResult data)
                {
                    this.NotifyWidgetDataReceived(index, data, refresh);
                    if (widget.VisualizationDataSpec is AssetVisualizationDataSpec || widget.VisualizationSettings is AssetVisualizationSettings)
                    {
                        LoadAssetFromTabularData(widget, data, index, refresh);
                    }
                    this.WidgetDataRequestFinished(widget);
                }),
                new DataLayerErrorBlock(delegate (ReportPlusError error)
                {
                    this.NotifyWidgetErrorReceived(index, error);
                    this.WidgetDataRequestFinished(widget);
                })
            );
            if (wrapper != null)
            {
                wrapper.CurrentDataRequestTask = task;
            }
        }

        private void LoadAssetFromTabularData(Widget widget, IDataTableResult data, int index, Boolean refresh)
        {
            IDashboardDocument resourceDoc = DashboardDocumentUtils.GetDashboardForAssetVisualization(ContextId, data, widget);
            // Nothing is loaded when no asset dashboard can be built from the data.
            if (resourceDoc != null)
            {
                this.LoadResourceForIndex(resourceDoc, (Widget)resourceDoc.Widgets[0], index, refresh);
            }
        }

        private void NotifyWidgetResourceReceived(int index, ResourceResult resource)
        {
            // Data layer callbacks may arrive off the UI thread, so wrapper and view updates are
            // posted to the main thread.
            NativeRPUIUtility.ExecuteOnMainThread(delegate ()
            {
                this.WidgetResourceReceived(index, resource);
            });
        }

        private void NotifyWidgetDataReceived(int index, IDataTableResult data, Boolean refresh)
        {

            NativeRPUIUtility.ExecuteOnMainThread(delegate ()
            {
                this.WidgetDataReceived(index, data, refresh);
            });
        }

        private void NotifyWidgetErrorReceived(int index, ReportPlusError error)
        {

            NativeRPUIUtility.ExecuteOnMainThread(delegate ()
            {
                this.WidgetDataError(index, error);
            });
        }

        Boolean HandleWidgetError(WidgetWrapper widget, ReportPlusError error)
        {
            // Reports the error as not handled.
            return false;
        }

        #endregion
    }
}
