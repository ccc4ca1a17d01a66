/*
 * Hosts the widget editor for one dashboard widget and connects it to the caller's callbacks. The
 * editor works on a deep copy of the widget, so the original stays unchanged until the update
 * callback receives the edited copy on save. The original is kept so a cancelled close can restore
 * it. The class creates an `RPWidgetEditorView` and loads the data schema into it, either tabular
 * fields right away or an XMLA or provider schema asynchronously. It then routes the editor's
 * closing, closed, schema and widget-replaced callbacks back here. For saved, non-new,
 * non-conflicted dashboards outside embedded use, it also listens for outside edits or deletion of
 * the dashboard and shows warning stripes, unregistering on `Unload`.
 */
using Reveal.Sdk;
using Reveal.Sdk.Data.Interactors;
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.LoggingUtil;

namespace Infragistics
{
    public class RPDashboardEditorView : CPViewBase, IDashboardFileDelegate
    {
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("DashboardEditor");
        /// <summary>
        /// Untouched source widget, used to restore the editor's copy when a closing action asks
        /// for a reset.
        /// </summary>
        private WidgetWrapper _originalWidget;
        /// <summary>
        /// Working copy edited by the editor. The wrapper is cloned and its inner `Widget` is
        /// cloned separately, so edits don't reach the original widget object.
        /// </summary>
        private WidgetWrapper _widget;

        private RPWidgetEditorView _editorView;

        /// <summary>
        /// Receives the edited widget on save; `EditorClosed` only takes the update path when it is
        /// non-null.
        /// </summary>
        private ObjectBlock _updated;
        private ObjectExecutionBlock _closingBlock;
        private ExecutionBoolBlock _closeBlock;

        private CPList _dataSources = null;
        private CPList _fullPath;

        /// <summary>
        /// When true, notifications are not registered and every newly created editor shows a
        /// "dashboard modified" stripe.
        /// </summary>
        private bool _hasConflictedDashboard;

        /// <summary>
        /// Set only when notifications were registered; `Unload` uses it to decide whether to
        /// unregister.
        /// </summary>
        private String _listenerGuid;
        private String _dashboardId;

        private readonly IDataClientFactory dataClientFactory;

        private Infragistics.ReportPlus.DataLayer.Api.IEditorSupportService _editorService;

        [WeakAttribute] private WidgetViewFeaturesDelegate _featuresDelegate;
        /// <summary>
        /// `LoadSubviews` sets this to true right after creating the editor, so `SizeChanged` only
        /// runs its setup branch while it is still false.
        /// </summary>
        private bool _widgetInitialized;

        public RPDashboardEditorView(
            IDataClientFactory dataClientFactory,
            String contextId,
            CPList path,
            WidgetWrapper widgetWrapper,
            WidgetViewFeaturesDelegate featuresDelegate,
            CPList dataSources,
            bool hasConflictedDashboard,
            ObjectBlock updated,
            ObjectExecutionBlock closing,
            ExecutionBoolBlock close) : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;
            _fullPath = path;
            
            _dataSources = dataSources;
            
            _originalWidget = widgetWrapper;
            _widget = widgetWrapper.Clone();
            _widget.SetWidget(widgetWrapper.Widget.Clone() as Widget);
            _featuresDelegate = featuresDelegate;
            
            _updated = updated;
            _closingBlock = closing;
            _closeBlock = close;

            _hasConflictedDashboard = hasConflictedDashboard;

            // Listens only for an existing dashboard; the new-dashboard id, a conflicted dashboard
            // or embedded use skip registration.
            if (!_hasConflictedDashboard && _widget._dashboard.Identifier != RVNavigationConstants.NewDashboardId &&
                !SdkUtility.IsEmbedded())
            {
                _dashboardId = _widget._dashboard.Identifier;
                _listenerGuid =
                    RVUtility.Utility(ContextId).RegisterForDashboardNotifications(_dashboardId, this);
            }

            LoadSubviews();
        }

        public bool HasChanges()
        {
            return _editorView._headerView.HasChanges();
        }

        /// <summary>
        /// Takes the same path as the editor closing with save requested.
        /// </summary>
        public void SaveChanges()
        {
            EditorClosed(true);
        }

        /// <summary>
        /// Looks up the data source for the XMLA item and fetches the cube info. It stores the
        /// cube's `LastSchemaUpdate` as the spec's schema version, then loads the schema for that
        /// version. Failures at either step are only logged, so the editor gets no schema update.
        /// </summary>
        private void LoadSchemaForXmlaWidget()
        {
            XmlaDataSpec xmlaSpec = _widget.Widget.XmlaDataSpec;
            BaseDataSourceItem dsi = xmlaSpec.DataSourceItem;
            BaseDataSource ds = DashboardDocumentUtils.GetDataSourceForItem(_dataSources, dsi);
            
            var dataClient = DataClientFactory.DataClient(ds, ContextId);
            dataClient.GetCubeInfo(ds, dsi,
                delegate(XmlaCubeInfo cubeInfo)
                {
                    xmlaSpec.SchemaVersion = cubeInfo.LastSchemaUpdate;
                    FiltersUtility.Utility(ContextId).LoadXmlaSchema(ds, dsi, xmlaSpec.SchemaVersion, false, 
                        delegate(object dimensionsAndMeasures)
                        {
                            SchemaLoaded((CPList) dimensionsAndMeasures);
                        }, delegate(object error)
                        {
                            logger.Error("Failed to get XMLA Schema: {}", error);
                        });
                }, delegate(ReportPlusError error)
                {
                    logger.Error("Failed to get Cube Info: {}", error);
                });
        }

        /// <summary>
        /// With save requested and an update callback present, the widget goes to `_updated` and
        /// then the close callback runs. Otherwise only the close callback runs, with the save flag
        /// passed through.
        /// </summary>
        private void EditorClosed(bool save)
        {
            if (save && _updated != null)
            {
                // A paged grid sitting past page 1 is reset to its first page and reloaded before
                // the update. If the reload fails, the error is shown and neither the update nor
                // the close callback runs.
                if (_widget.WidgetType == VisualizationType.Grid && _widget.PagingEnabled && _widget.PagingCurrentPage > 1)
                {
                    PreparePagedWidgetForUpdate();
                    _widget.LoadDataFromDataLayer(false, delegate
                        {
                           UpdateWidgetForClosedEditor(save); 
                        },
                        delegate (Infragistics.ReportPlus.DataLayer.ReportPlusError error)
                        {
                            if (error != null && error.ErrorMessage != null)
                            {
                                CPPopupManager.NotifyErrorMessage(
                                    RVUtility.RootView(this.ContextId),
                                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                                    error.ErrorMessage, null);
                            }
                        });
                }
                else
                {
                    UpdateWidgetForClosedEditor(save);
                }
            }
            else
            {
                if (_closeBlock != null)
                {
                    _closeBlock.Invoke(save);
                }
            }
        }

        /// <summary>
        /// Returns false to veto closing when the caller's closing action has `Cancel` set. If
        /// `ResetWidget` is also set, the working copy is replaced with a fresh clone of the
        /// original and the editor is hard-reloaded and refreshed. Having no closing callback, or a
        /// null action, allows the close.
        /// </summary>
        private bool EditorClosing(object o)
        {
            if (_closingBlock != null)
            {
                var closingAction = ((WidgetEditorClosingAction) _closingBlock.Invoke());
                if (closingAction != null && closingAction.Cancel && closingAction.ResetWidget)
                {
                    _widget.SetWidget(_originalWidget.Widget.Clone() as Widget);
                    WidgetUpdated(true);
                    RefreshWidgetData();
                }

                return closingAction == null || !closingAction.Cancel;
            }

            return true;
        }

        private void PreparePagedWidgetForUpdate()
        {
            _widget.ResetPagingPosition();
        }

        private void PrepareWidgetForUpdate()
        {
            // A raw-data view is switched back to its initial widget type, and its initial
            // visualization settings when present, before it is handed out.
            if (_widget.WidgetType == VisualizationType.RawData)
            {
                if (_widget.InitialVisualizationSettings != null)
                {
                    _widget.Widget.VisualizationSettings = _widget.InitialVisualizationSettings;                    
                }
                _widget.WidgetType = _widget.InitialWidgetType;
            }
        }

        private void UpdateWidgetForClosedEditor(bool save)
        {
            // ensure widget gets fixed appropriately before being written, firing updates, etc.
            PrepareWidgetForUpdate();

            // Called without a null check; the only caller path comes through `EditorClosed`,
            // which has already checked `_updated`.
            _updated(_widget);

            if (_closeBlock != null)
            {
                _closeBlock.Invoke(save);
            }
        }

        /// <summary>
        /// Bound to the Save key command. It pushes the current widget to the update callback
        /// without closing, then tells the header view to save.
        /// </summary>
        private void Save()
        {
            if (_updated != null)
            {
                _updated(_widget);
            }
            _editorView._headerView.Save();
        }

        protected void EnsureSchema()
        {
            // A widget without a data spec has no schema to load.
            if (_widget.Widget.DataSpec == null)
            {
                return;
            }
            // XMLA specs load their schema asynchronously through `LoadSchema`. Other specs get
            // their tabular fields directly and pass them to the editor at once.
            if (_widget.Widget.DataSpec.IsXmla)
            {
                LoadSchema();
            }
            else
            {
                SchemaLoaded(DataSpevelviDex.GetTabularFields(_widget.Widget.DataSpec));
            }
        }

        protected void SetWidget()
        {
            _editorView.SetWidget(_widget);
        }

        protected void WidgetUpdated(bool hardReload)
        {
            _editorView.WidgetUpdated(hardReload);
        }

        protected void RefreshWidgetData()
        {
            _editorView.UpdateWidgetData();
        }

        protected void SchemaLoaded(CPList schema)
        {
            _editorView.SchemaUpdated(schema);
        }

        /// <summary>
        /// Only external changes to the open dashboard raise the "dashboard edited" stripe; local
        /// saves are ignored.
        /// </summary>
        public void DashboardFileReceived(IDashboardDocument file, bool isExternal)
        {
            if (isExternal)
            {
                RPErrorStripe stripe = new RPErrorStripe(ContextId,
                    EMIcons.Icons().GetWarningAlertIcon(ContextId),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardEdited),
                    null, null);
                _editorView.AddErrorStripe(stripe, true);
            }
        }

        /// <summary>
        /// Deletion of the dashboard always raises a warning stripe in the editor.
        /// </summary>
        public void DashboardFileRemoved(String fileId)
        {
            RPErrorStripe stripe = new RPErrorStripe(ContextId,
                EMIcons.Icons().GetWarningAlertIcon(ContextId),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardDeleted),
                null, null);
            _editorView.AddErrorStripe(stripe, true);
        }

        public void DashboardFileRequestFailed(String fileId, CloudError error)
        {
        }

        private void LoadSubviews()
        {
            if (_editorView == null)
            {
                CreateEditor();
                _widgetInitialized = true;
            }

            ShowOnBoardingHints();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // One-time setup: loads the schema and hands the widget to the editor if this hasn't
            // been done yet.
            if (!_widgetInitialized)
            {
                EnsureSchema();
                SetWidget();
                _widgetInitialized = true;
            }
            
            double y = 0;
            // The editor fills the whole view.
            MeasureView(_editorView, 0, y, w, h, 1.0);
        }

        /// <summary>
        /// Builds, or rebuilds, the editor view and wires its callbacks. On a rebuild, the old
        /// editor is unloaded and removed first, and `SetWidget` is left to the caller.
        /// </summary>
        private void CreateEditor()
        {
            bool firstLoad = true;
            if (_editorView != null)
            {
                firstLoad = false;
                _editorView.Unload();
                RemoveSubview(_editorView);
            }

            _editorView = new RPWidgetEditorView(
                dataClientFactory,
                ContextId,
                _featuresDelegate,
                _fullPath,
                delegate(object o)
                {
                    return EditorClosing(o);
                },
                delegate (bool o)
                {
                    EditorClosed(o);
                },
                delegate
                {
                    EnsureSchema();
                },
                delegate(object w)
                {
                    // The editor can swap in a different widget. The editor is then rebuilt around
                    // it and given the widget, since a rebuild skips `SetWidget`. `LayoutContent`
                    // re-triggers `SizeChanged` so the new editor gets a frame.
                    _widget = (WidgetWrapper)w;
                    CreateEditor();
                    SetWidget();
                    LayoutContent();
                    
                    // If the new widget already has a data request running, its delegate is told
                    // so it shows the loading state.
                    if (_widget.CurrentDataRequestTask != null)
                    {
                        _widget.WidgetDelegate.RetrievingWidgetData();
                    }
                });

            EnsureSchema();
            if (firstLoad)
            {
                SetWidget();
                // A widget still in its empty state whose visualization data spec is non-empty
                // gets its data requested straight away.
                if (_widget.WidgetIsEmptyState() && _widget.Widget.VisualizationDataSpec != null && this._widget.Widget.VisualizationDataSpec.IsEmpty == false)
                {
                    _editorView.UpdateWidgetData();
                }
            }

            AddSubview(_editorView);
            // Runs on every rebuild, so each new editor gets the conflict stripe too.
            if (_hasConflictedDashboard)
            {
                RPErrorStripe stripe = new RPErrorStripe(ContextId,
                    EMIcons.Icons().GetWarningAlertIcon(ContextId),
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardModified),
                    null, null);

                _editorView.AddErrorStripe(stripe, false);
            }
        }

        protected void LayoutContent()
        {
            TriggerSizeChanged();
        }

        public override void Unload()
        {
            base.Unload();
            
            _editorView.Unload();
            // Only unregisters when the constructor actually registered.
            if (_listenerGuid != null)
            {
                RVUtility.Utility(ContextId).UnregisterDashboardNotifications(_listenerGuid, _dashboardId);
            }
            
            RVOnboardingUtility.Utility(ContextId).Unregister();
        }

        private void ShowOnBoardingHints()
        {
            // Onboarding hints are not registered in embedded use.
            if (SdkUtility.IsEmbedded())
            {
                return;
            }

            RVOnboardingUtility.Utility(ContextId).Register(delegate
            {
                _editorView.ShowOnBoardingHints();
            });
        }

        public override CPList GetSupportedKeyCommands()
        {
            CPList commands = base.GetSupportedKeyCommands();
            commands.Add(new CPKeyCommand(CPKeyCombo.Undo, delegate(CPKeyCombo k)
            {
                _editorView._headerView.Undo();
            }));
            commands.Add(new CPKeyCommand(CPKeyCombo.Redo, delegate(CPKeyCombo k)
            {
                _editorView._headerView.Redo();
            }));
            commands.Add(new CPKeyCommand(CPKeyCombo.Close, delegate(CPKeyCombo k)
            {
                _editorView._headerView.CloseEditor();
            }));

            // should only be able to Save if there isn't an error
            if (!_widget.WidgetIsEmptyState())
            {
                commands.Add(new CPKeyCommand(CPKeyCombo.Save, delegate(CPKeyCombo k)
                {
                    Save();
                }));
            }
            
            
            return commands;
        }

        protected void LoadSchema()
        {
            _editorService = DataLayerContextManager.EditorService();
            // Provider schemas may be served from cache if they are no older than a cutoff 60
            // minutes back from now.
            var cacheSettings = RequestCacheSettings.CreateNotOlderThanSettings(
                NativeDataLayerUtility.GetDateTimeWithMinutesFromNow(-60));
            if (_widget.Widget.DataSpec.IsXmla)
            {
                LoadSchemaForXmlaWidget();
            }
            else
            {
                _editorService.GetSchema(
                    DataLayerContextManager.Context(ContextId),
                    new ProviderSchemaRequest(new RequestContext(DashboardDocumentUtils.GetDataSourcesList(_dataSources)), _widget.Widget.DataSpec.DataSourceItem, cacheSettings),
                    delegate(List<Field> fields)
                    {
                        // Each provider field is wrapped for the editor. The result is posted to
                        // the main thread because `SchemaLoaded` updates the editor view.
                        CPList cols = new CPList();
                        for (int i = 0, icount = fields.Count; i < icount; i++)
                        {
                            cols.Add(new RPEditorTabularFieldWrapper(fields[i]));
                        }

                        NativeRPUIUtility.ExecuteOnMainThread(delegate { SchemaLoaded(cols); });
                    }, delegate(ReportPlusError error)
                    {
                    });
            }
        }
    }
}
