/*
 * Shows a widget editor's settings panel as a grid of setting rows, with a data source cell above
 * the grid when the base view's `_isResource` flag is set. `WidgetUpdated` builds a settings
 * provider from the widget's current settings and data spec. It wires the provider's callbacks
 * back into this view and passes the provider's row list to `SetItems`, which appends the Links
 * section and an optional AI training row before loading the grid. `_aModel` is a working clone of
 * the widget's actions model, shared by the section header's plus button, the link rows and the
 * trigger popup. Every settings, spec, title or actions change is first registered as an undo/redo
 * pair on `_editorDelegate` and then applied to `WidgetProxy.Widget`.
 */
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;
using System;
using System.Collections.Generic;

namespace Infragistics
{
	public class RPEditorSettingsView : RPEditorViewBase
	{
        /// <summary>
        /// Shows the rows held by `_dsh`; its section headers come from `CreateSectionHeaderCell`.
        /// </summary>
        protected CPGridView _gridView;
        private RPEditorSettingsDSH _dsh;
        /// <summary>
        /// Rebuilt on each `WidgetUpdated`; when the helper returns null, no provider callbacks are
        /// wired and the row list is not refreshed.
        /// </summary>
        private RPEditorBaseSettingsProvider _currentProvider;
        /// <summary>
        /// `_fullPath` is handed to the linking editor unchanged; `_schema` is recomputed each time
        /// that editor opens and is null when the widget has no visualization data spec.
        /// </summary>
        private CPList _fullPath, _schema;
        /// <summary>
        /// Working copy of the widget's actions. Edits change this copy, and `UpdateActionModel`
        /// then pushes it to the widget.
        /// </summary>
        private ActionsModel _aModel;

        /// <summary>
        /// `_canAddLink` is set by `SetItems` and read by the plus button; `_pagingEnabled` holds
        /// the paging state seen at the last provider settings notification.
        /// </summary>
        private bool _canAddLink = false, _pagingEnabled = false;

        /// <summary>
        /// The data source cell and the grid are both added as subviews here; `SizeChanged` later
        /// decides whether the cell is shown.
        /// </summary>
        public RPEditorSettingsView(IDataClientFactory dataClientFactory, String contextId, CPList path, WidgetEditorDelegate editorDelegate,
            WidgetViewFeaturesDelegate featuresDelegate, bool hasAddLinkButton, ObjectBlock datasourceChanged)
            : base(dataClientFactory, contextId, editorDelegate, featuresDelegate, false)
        {
            _fullPath = path;
            _datasourceChangedBlock = datasourceChanged;
            _dataSourceCell = new RPDatasourceCell(ContextId, "x", null);
            _dataSourceCell.AddClickHandler((x, y) => { DataSourceCellClicked(); });
            AddSubview(_dataSourceCell);

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _gridView = new CPGridView(ContextId);
            _gridView.RowSeparatorColor = CurrentTheme.MainBackgroundColor.Native;
            _gridView.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            // One densified unit per separator; `GetContentHeight` adds this once per row.
            _gridView.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _gridView.HeaderHeight = 0;
            UIUtility.SetAccessibilityName(_gridView, "grid_EditorSettings");
            AddSubview(_gridView);

            _dsh = new RPEditorSettingsDSH(ContextId);
            _dsh.AlwaysDisplaySectionHeaders = true;
            // The helper passes a row path, and only its section index is used to pick the header
            // text.
            _dsh.SectionHeaderCellGenerator = (g, cellPath) => { return CreateSectionHeaderCell(g, ((CPRowPath)cellPath).SectionIndex); };
            _gridView.SetDataSource(_dsh);
        }

        /// <summary>
        /// Reuses cells with the "section" identifier, so font, colours and the disabled-but-opaque
        /// look are set only when a new cell is created. Text, data and overflow state are reset on
        /// every call because a reused cell may have shown another section.
        /// </summary>
        CPGridViewCellBase CreateSectionHeaderCell(CPGridView gridView, int sectionIndex)
        {
            CPGridViewItemCell cell = (CPGridViewItemCell)gridView.DequeueReusableCellWithIdentifier("section");
            if (cell == null)
            {
                cell = new CPGridViewItemCell(ContextId,
                RPEditorSettingsBaseCell.DefaultItemSizingGuide, "section");
                cell.Font = CurrentTheme.MediumFont;
                cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                cell.SetCornerRadius(0);
                cell.Disable();
                cell.IgnoreDisabledOpacity = true;
            }
            String sectionKey = _dsh.ResolveSectionKey(sectionIndex);
            cell.TextLabel.SetText(sectionKey);
            cell.Data = null;

            // Section keys are the localized group titles, so the Links header is found by
            // comparing against the same localized string that `SetItems` uses as its group.
            if (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Links).Equals(sectionKey))
            {
                cell.SetOverflowVisiblity(true);
                cell.SetOverflowIcon(EMIcons.Icons().GetPlusIcon());
                // The keyboard action and the overflow click both reach `LinkButtonClicked`, which
                // checks `_canAddLink` again, so a disabled button cannot add a link by keyboard.
                cell.KeyboardAction = () => { LinkButtonClicked(); };
                cell.OverflowClickedAction = (o) => { LinkButtonClicked(); };
                if (_canAddLink)
                {
                    cell.OverFlowButton.Enable();
                }
                else
                {
                    cell.OverFlowButton.Disable();
                }
            }
            else
            {
                cell.SetOverflowVisiblity(false);
            }
            return cell;
        }

        /// <summary>
        /// Opens the link editor to add a new action; index -1 tells `LinkEditorClosed` to append.
        /// It does nothing while `_canAddLink` is false.
        /// </summary>
        void LinkButtonClicked()
        {
            if (_canAddLink)
            {
                // `_aModel` is null until `SetItems` has cloned an existing model, so the first
                // link on a widget starts from a fresh model.
                if (_aModel == null)
                {
                   _aModel = new ActionsModel();
                }

                // Resource data specs only use the OnClick trigger, so the working model is forced
                // to it before the editor reads the trigger.
                if (WidgetProxy.Widget.DataSpec is ResourceDataSpec)
                {
                    _aModel.Trigger = DashboardActionTriggerType.OnClick;
                }

                var action = new Infragistics.ReportPlus.DashboardModel.Action();
                // When `bdj` is present and dashboard linking is disabled, new actions default to
                // the web page target type.
                if (this.bdj != null && !this.bdj.IsDashboardLinkingEditorEnabled())
                {
                    action.Type = DashboardActionTargetType.WebPage;
                }              
                LaunchActionEditor(action, -1);
            }
        }

        /// <summary>
        /// The view's callback stores the returned training object directly on the widget, with no
        /// undo entry, unlike the other edits in this view.
        /// </summary>
        void TrainButtonClicked()
        {
            RPEditorTrainAIView.Show(ContextId, this, (visualizationAIObject) => { UpdateVisualizationTraining((VisualizationAI)visualizationAIObject); },WidgetProxy.Widget.VisualizationAI, null);
        }

        void UpdateVisualizationTraining(VisualizationAI  visualizationAI)
        {
            WidgetProxy.Widget.VisualizationAI = visualizationAI;
        }

        /// <summary>
        /// Opens the modal linking editor for `action`; `editIndex &gt;= 0` marks an edit of an
        /// existing row. `_aModel` must be non-null here because its trigger is passed to the
        /// controller.
        /// </summary>
        void LaunchActionEditor(Infragistics.ReportPlus.DashboardModel.Action action, int editIndex)
        {
            _schema = WidgetProxy.Widget.VisualizationDataSpec != null ? WidgetProxy.Widget.VisualizationDataSpec.GetAllColumns() : null;

           // The close callback captures `editIndex`, so the result lands in the slot that was
           // opened.
           RPEditorLinkingViewController linkingController = new RPEditorLinkingViewController(ContextId, bdj, _fullPath,
               _aModel.Trigger, WidgetProxy._dashboard, action, _schema, (editIndex >= 0),
               (o) => { LinkEditorClosed(o, editIndex); },WidgetProxy.WidgetDatasourceUIMetadata.IsXmlaPretenderProvider);

           CPPopupManager.ShowNarrowTallScreenModalDialog(this, linkingController, true);

        }

        /// <summary>
        /// A null value means the editor closed without a result, and the model stays unchanged.
        /// For example, `editIndex` 1 replaces `Actions[1]`, while -1 appends at the end; either
        /// way the change goes through undo/redo.
        /// </summary>
        void LinkEditorClosed(Object value, int editIndex)
        {
            if (value != null)
            {
                Infragistics.ReportPlus.DashboardModel.Action action = (Infragistics.ReportPlus.DashboardModel.Action)value;
                if (editIndex >= 0)
                {
                    _aModel.Actions[editIndex] = action;
                }
                else
                {
                  _aModel.Actions.Add(action);
                }
                UpdateActionModel(_aModel);
            }
        }
        private CPList AppendDashboardLinkingItems(CPList items)
        {       
            return items;
        }
        /// <summary>
        /// Receives the provider's rows and appends link rows and the AI row only when a widget
        /// proxy exists. Even without a proxy, the list is still assigned to the grid and the
        /// layout is refreshed.
        /// </summary>
        public void SetItems(CPList items)
        {
            if (WidgetProxy != null)
            {
                var linkTitleKey = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Links);
                if (DashboardLinkingHelper.HasDashboardLink(WidgetProxy.Widget))
                {
                    // Adding another link is allowed only while the trigger is OnClick, which
                    // resource data specs always use.
                    // The section header's plus button is enabled or disabled from this flag.
                    _canAddLink = WidgetProxy.Widget.ActionsModel.Trigger == DashboardActionTriggerType.OnClick || WidgetProxy.Widget.DataSpec is ResourceDataSpec;
                    // Cloned so that edits stay off the widget until `UpdateActionModel` applies
                    // them.
                    _aModel = (ActionsModel)WidgetProxy.Widget.ActionsModel.Clone();
                    // For resource data specs the trigger row is a disabled label showing the
                    // trigger name; otherwise it is a row that opens the trigger popup.
                    if (WidgetProxy.Widget.DataSpec is ResourceDataSpec)
                    {
                        RPEditorSettingsInfo info = RPEditorSettingsInfo.CreateProperty(
                        EMLocalizationKeys.TriggerAction, linkTitleKey, RPEditorSettingsDisplayValueType.Label, null, null);
                        info.DisableCapturesTab = true;
                        info.IsDisabled = true;
                        info.DisplayString = VisualizationHelper.GetDashboardActionTriggerTypeString(_aModel.Trigger);
                       
                        items.Add(info);
                    }
                    else
                    {
                        items.Add(RPEditorSettingsInfo.CreateProperty(
                            EMLocalizationKeys.TriggerAction, linkTitleKey, RPEditorSettingsDisplayValueType.String,
                            (c) => { ShowTriggerActionList((RPEditorSettingsBaseCell)c, _aModel.Trigger); },
                            (i) => { SetupTriggerAction((RPEditorSettingsInfo)i); }
                            ));
                    }

                    for (int i = 0; i < _aModel.Actions.Count; i++)
                    {
                        Infragistics.ReportPlus.DashboardModel.Action act = _aModel.Actions[i];
                        // A per-iteration copy of `i`, because C# shares one `for` variable across
                        // iterations and the closure would otherwise see the final count.
                        int findex = i;
                        items.Add(RPEditorSettingsInfo.CreatePropertyWithActionsModel(act, findex,_aModel.Trigger, linkTitleKey, RPEditorSettingsDisplayValueType.Linking, (o) =>
                        {
                            RPEditorSettingsInfo info = (RPEditorSettingsInfo)o;
                            // Delete removes the captured action from the working model and
                            // applies it. Any other modification opens a clone of the row's action
                            // at the row's index, so cancelling leaves the model untouched.
                            if (info.ModifyAction.Equals("delete"))
                            {
                                _aModel.Actions.Remove(act);
                                UpdateActionModel(_aModel);
                            }
                            else
                            {
                                LaunchActionEditor((Infragistics.ReportPlus.DashboardModel.Action)info.LinkingAction.Clone(), info.LinkingIndex);
                            }
                        }, (x) => {
                        }));
                    }                   
                }
                else
                {
                    // With no link yet, adding is allowed whatever the trigger, and clicking the
                    // hint row opens the link editor.
                    _canAddLink = true;
                    RPEditorSettingsInfo info = RPEditorSettingsInfo.CreateProperty(
                        EMLocalizationKeys.EmptyLinksHelp, linkTitleKey, RPEditorSettingsDisplayValueType.Label,
                        (c) => { LinkButtonClicked(); },
                        null
                        );
                    info.DisplayColor = this.CurrentTheme.HintTextColor.Color;
                    items.Add(info);
                }

                // The AI row appears only outside embedded SDK use and when the utility reports AI
                // support. Its title gets the AI name inserted, and its setup shows a swap icon
                // with the localized Edit text.
                if (!SdkUtility.IsEmbedded() && RVUtility.Utility(ContextId).SupportsAIVisualizationData())
                {
                    var aiTrainingKey = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AITrainingSettingGroup);
                    RPEditorSettingsInfo trainInfo = RPEditorSettingsInfo.CreateProperty(
                      CPStringUtility.UpdateStringWithParams(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AITrainingSettingTitle), RVUtility.Utility(ContextId).GetAIName()), aiTrainingKey, RPEditorSettingsDisplayValueType.String,
                      (c) => { TrainButtonClicked(); },
                      (obj) =>
                      {
                          RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;                        
                          info.TriggerIcon = EMIcons.Icons().GetSwapIcon();
                          info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit);
                      }
                      );
                    items.Add(trainInfo);
                }
            }
            // Replacing the data reloads every row, then `UpdateScreen` re-runs the layout if the
            // view already has a size.
            _dsh.Data = items;
            _gridView.UpdateData(true);
            UpdateScreen();
        }

        void SetupTriggerAction(RPEditorSettingsInfo info)
        {
            info.DisplayString = VisualizationHelper.GetDashboardActionTriggerTypeString(_aModel.Trigger);
        }

        /// <summary>
        /// Offers two triggers, marks the current one as selected, and sizes the items to the
        /// cell's height.
        /// </summary>
        void ShowTriggerActionList(RPEditorSettingsBaseCell cell, DashboardActionTriggerType currentTriggerAction)
        {
            CPList popupItems = new CPList();
            popupItems.Add(CreateItemForTriggerActionType(DashboardActionTriggerType.DashboardLoaded,
               currentTriggerAction == DashboardActionTriggerType.DashboardLoaded, cell.CurrentHeight));
            popupItems.Add(CreateItemForTriggerActionType(DashboardActionTriggerType.OnClick,
                currentTriggerAction == DashboardActionTriggerType.OnClick, cell.CurrentHeight));
            cell.ShowCellPopup(popupItems);
        }

        CPPopupListItem CreateItemForTriggerActionType(DashboardActionTriggerType type, bool isSelected, double height)
        {
            String name = VisualizationHelper.GetDashboardActionTriggerTypeString(type);
            // Each popup item carries the serialized trigger name, and `TriggerActionSelected`
            // reads it back into the enum.
            String val = DashboardEnumSerialization.WriteActionTriggerType(type);
            return new CPPopupListItem(ContextId, null, 0, name, isSelected, val, height,
                (o) =>                {
                    TriggerActionSelected((String)o);
                    return true;
                });
        }

        /// <summary>
        /// Changes the trigger on the working model and applies it through undo/redo.
        /// </summary>
        void TriggerActionSelected(String val)
        {
            DashboardActionTriggerType newAction = DashboardEnumDeserialization.ReadActionTriggerType(val);
            _aModel.Trigger = newAction;
            UpdateActionModel(_aModel);
        }

        /// <summary>
        /// Row count times separator height plus the helper's content height. For example, 5 rows
        /// with a separator height of 2 add 10 to the helper's height.
        /// </summary>
        public double GetContentHeight()
        {
            return _dsh.Data.Count * _gridView.RowSeparatorHeight + _dsh.GetContentHeight();
        }

		/// <summary>
		/// Builds a new provider from the widget's current settings and spec, wires its callbacks
		/// and fills the grid from its list. The data source cell is refreshed even when no
		/// provider is created.
		/// </summary>
		public override void WidgetUpdated(bool hardReload)
		{
            base.WidgetUpdated(hardReload);
            VisualizationSettings visSettings = WidgetProxy.Widget.VisualizationSettings;
            VisualizationDataSpec visDataSpec = WidgetProxy.Widget.VisualizationDataSpec;
            _currentProvider = VisualizationHelper.CreateVisualizationSettingsProvider(dataClientFactory, this, visDataSpec, visSettings);
            if (_currentProvider != null)
            {
                _currentProvider.WidgetProxy = WidgetProxy;
                _currentProvider.FeaturesDelegate = bdj;
                // Applies the new settings with undo/redo first. It then reloads data only when no
                // request is running, paging is on or has changed since the last notification, and
                // the refresh is hard. For example, paging going from off to on with a hard
                // refresh reloads; with paging off both times, no extra reload happens. The paging
                // state is recorded afterwards in every case.
                _currentProvider.NotifyWidgetUpdated = (newSettings, hardRefresh) => {
                    UpdateVizSettings((VisualizationSettings)newSettings, (bool)hardRefresh);
                    if (WidgetProxy.CurrentDataRequestTask == null)
                    {
                        if (WidgetProxy.PagingEnabled || WidgetProxy.PagingEnabled != _pagingEnabled)
                        {
                            if ((bool)hardRefresh)
                            {
                                UpdateWidgetData((bool)hardRefresh);
                            }
                        }
                    }
                    UpdatePagingEnabledState(WidgetProxy.PagingEnabled);
                
                };
                _currentProvider.NotifyThemeUpdated = () => { NotifyThemeUpdated(); };
                _currentProvider.ChangeTitleVisible = (newVisible) => { UpdateWidgetTitleVisibility(newVisible); };
				_currentProvider.NotifyVisualizationDataSpecUpdated = (newVizSpec) =>
				{
					UpdateVizSpec((VisualizationDataSpec)newVizSpec);
				};
                _currentProvider.RefreshView = () => { RefreshView(); };
                // The provider's list is passed through `SetItems`, which adds the link and AI
                // rows.
                SetItems(_currentProvider.ResolveSettingsList());
            }
            SetDatasourceCell();
        }

		/// <summary>
		/// Forwards settings changed on the visualization side; ignored when no provider exists.
		/// </summary>
		public void SettingsUpdatedByVisualization(VisualizationSettings settings)
		{
			if (_currentProvider != null)
			{
				_currentProvider.SettingsUpdatedByVisualization(settings);
			}
		}

        void UpdatePagingEnabledState(bool enabled)
        {
            _pagingEnabled = WidgetProxy.PagingEnabled;
        }

        /// <summary>
        /// Rebuilds the cell's data from the widget's data source item, dashboard and item
        /// metadata; clicking it goes to `DataSourceCellClicked`.
        /// </summary>
        void SetDatasourceCell()
        {
            RPDatasourceCellDataBase data = new RPEditorDatasourceCellData(this.ContextId, WidgetProxy.Widget.DataSpec.DataSourceItem, WidgetProxy._dashboard, WidgetProxy.ItemMetadata, () => { DataSourceCellClicked(); });
            _dataSourceCell.Data = data;
        }

        /// <summary>
        /// Nothing is applied when there is no editor delegate. The previous settings are cloned
        /// before the change so that undo restores them and redo reapplies the new object.
        /// </summary>
        void UpdateVizSettings(VisualizationSettings newSettings, bool hardReload)
        {
            if (_editorDelegate != null)
            {
                VisualizationSettings prevSettings = WidgetProxy.Widget.VisualizationSettings == null ? null : (VisualizationSettings)WidgetProxy.Widget.VisualizationSettings.Clone();
                _editorDelegate.AddUndoRedoChange(() => { RefreshWidget(prevSettings, hardReload); }, () => { RefreshWidget(newSettings, hardReload);  });
                RefreshWidget(newSettings, hardReload);
            }
        }

        void NotifyThemeUpdated()
        {
            _editorDelegate.NotifyThemeUpdated();
        }

        /// <summary>
        /// Same undo/redo pattern for title visibility; every path notifies with a soft (false)
        /// update.
        /// </summary>
        void UpdateWidgetTitleVisibility(bool newVisible)
        {
            bool prevVisible = WidgetProxy.Widget.IsTitleVisible;
            _editorDelegate.AddUndoRedoChange(() => { WidgetProxy.Widget.IsTitleVisible = prevVisible; _editorDelegate.NotifyWidgetUpdated(false); }, () => { WidgetProxy.Widget.IsTitleVisible = newVisible; _editorDelegate.NotifyWidgetUpdated(false); });
            WidgetProxy.Widget.IsTitleVisible = newVisible;
            _editorDelegate.NotifyWidgetUpdated(false);
        }

        /// <summary>
        /// Clones the current actions model as the undo state, registers the pair, then assigns the
        /// new model and reloads widget data.
        /// </summary>
        void UpdateActionModel(ActionsModel newActionsModel)
        {
            ActionsModel prevActionModel = WidgetProxy.Widget.ActionsModel == null ? null : (ActionsModel)WidgetProxy.Widget.ActionsModel.Clone();
            _editorDelegate.AddUndoRedoChange(() => { ApplyActionsModel(prevActionModel); }, () => { ApplyActionsModel(newActionsModel); });
            ApplyActionsModel(newActionsModel);
        }

        void ApplyActionsModel(ActionsModel aModel)
        {
            WidgetProxy.Widget.ActionsModel = aModel;
            UpdateWidgetData();
        }

        /// <summary>
        /// Same pattern for the visualization data spec, which reloads widget data on every apply.
        /// </summary>
        void UpdateVizSpec(VisualizationDataSpec newVizSpec)
        {
            VisualizationDataSpec prevVizSpec = WidgetProxy.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec)WidgetProxy.Widget.VisualizationDataSpec.Clone();
            _editorDelegate.AddUndoRedoChange(() => { ApplyVizSpec(prevVizSpec); }, () => { ApplyVizSpec(newVizSpec); });
            ApplyVizSpec(newVizSpec);
        }

        /// <summary>
        /// Called by the provider, so `_currentProvider` is set whenever this runs.
        /// </summary>
        void RefreshView()
        {
            SetItems(_currentProvider.ResolveSettingsList());
        }

        void ApplyVizSpec(VisualizationDataSpec vizSpec)
        {
            WidgetProxy.Widget.VisualizationDataSpec = vizSpec;
            UpdateWidgetData();
        }

        /// <summary>
        /// Sets both the initial and the current settings, then notifies with the given reload
        /// flag.
        /// </summary>
        void RefreshWidget(VisualizationSettings settings, bool hardReload)
        {
            WidgetProxy.InitialVisualizationSettings = settings;
            WidgetProxy.Widget.VisualizationSettings = settings;
            _editorDelegate.NotifyWidgetUpdated(hardReload);
        }

        /// <summary>
        /// Skips layout until the view has a non-zero size; the later size change lays it out.
        /// </summary>
        private void UpdateScreen()
        {
            if (CurrentHeight > 0 && CurrentWidth > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// For resources, the data source cell takes the top `ExtraLargeHitSize`, and the grid
        /// starts below it plus padding. For example, with a cell height of 48 and padding of 2 on
        /// a height of 500, the grid is placed at y 50 with height 452.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            _dataSourceCell.IsHidden = !_isResource;
            if (_isResource)
            {
                double pad = NativeUIUtility.Utility().Densify(2);
                double cellH = CurrentTheme.ExtraLargeHitSize;
                MeasureView(_dataSourceCell, 0,  0, w, cellH);
                MeasureView(_gridView, 0,cellH + pad, w, h - cellH);
            }
            else {
                MeasureView(_gridView, 0,0, w, h);
            }
        }

        /// <summary>
        /// Unloads the base view first, then the grid and the data source cell that this view
        /// created.
        /// </summary>
        public override void Unload() {
            base.Unload();
            _gridView.Unload();
            _dataSourceCell.Unload();
        }

        protected override bool SupportsInsets
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// The grid's bottom inset follows this view's, and the grid is reloaded so the new inset
        /// takes effect.
        /// </summary>
        protected override void ViewInsetsChanged()
        {
            base.ViewInsetsChanged();
            _gridView.GridBottomInset = this.BottomInset;
            _gridView.UpdateData(true);
        }
    }
}
