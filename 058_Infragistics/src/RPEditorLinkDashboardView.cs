/*
 * Edits a link whose target is another dashboard, as a grid with a dashboard selector row, a
 * display-name row and one row per filter of the chosen target. Choosing a dashboard releases the
 * one held before and asks the features delegate for the new one. It then writes the new id into
 * the action. When the document arrives, the rows are rebuilt with that dashboard's filters and
 * the result of CanSave is passed to _canSaveBlock. Filter rows hand an EditFilterItem to
 * _editFilterBlock, and Unload releases the dashboard still held.
 */
using System;
using System.Windows.Controls;

namespace Infragistics
{
    public class RPEditorLinkDashboardView : CPViewBase
    {
        private CPGridView _grid;
        private CPList _fullPath;
        /// <summary>
        /// Id of the dashboard currently held through GetLinkedDashboard. It is released before
        /// another is requested and on Unload, so this view holds at most one at a time.
        /// </summary>
        private String _storedDashId;
        private RPLinkingDSH _dsh;
        private Infragistics.ReportPlus.DashboardModel.Action _action;
        private DoubleObjectBlock _editFilterBlock;
        private ExecutionBoolBlock _canSaveBlock;
        /// <summary>
        /// Target dashboard once it has loaded; it stays null until DashboardReceived runs. It is
        /// separate from _currentDash, the dashboard being edited, which goes into the filter rows
        /// alongside it.
        /// </summary>
        private IDashboardDocument _dash;
        private CPList _schema;
        private IDashboardDocument _currentDash;
        /// <summary>
        /// Set to true when a target arrives and to false when a request fails; CanSave depends on
        /// it.
        /// </summary>
        private bool _hasDashboard;
        private WidgetViewFeaturesDelegate _featuresDelegate;

        public RPEditorLinkDashboardView(String contextId, WidgetViewFeaturesDelegate featuresDelegate, CPList path, Infragistics.ReportPlus.DashboardModel.DashboardActionTriggerType trigger, Infragistics.ReportPlus.DashboardModel.Action action, CPList schema, IDashboardDocument currentDash, DoubleObjectBlock editFilterBlock, ExecutionBoolBlock canSaveBlock) : base(contextId)
        {
            _featuresDelegate = featuresDelegate;
            _fullPath = path;
            _action = action;
            _editFilterBlock = editFilterBlock;
            _schema = schema;
            _canSaveBlock = canSaveBlock;
            _currentDash = currentDash;

            _grid = new CPGridView(this.ContextId);
            _grid.RowSeparatorColor = this.CurrentTheme.MainBackgroundColor.Native;
            _grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _grid.HeaderHeight = 0;

            this.AddSubview(_grid);

            _dsh = new RPLinkingDSH(this.ContextId, _schema, trigger);
            _grid.SetDataSource(_dsh);

            // Builds the selector and name rows with no filter rows, so the grid has content
            // before any dashboard loads.
            SetItems(null);

            // When an existing dashboard link is reopened, its stored target is loaded again. This
            // calls DashboardSelected rather than DashboardChanged, so the action's existing
            // parameters are kept.
            if (action.Type == Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.Dashboard && action.Url != null)
            {
                String targetDashboardId = DashboardLinkingHelper.GetTargetDashboardId(action);
                if (targetDashboardId != null)
                {
                    DashboardSelected(targetDashboardId);
                }
            }
        }

        private void SetItems(IDashboardDocument dash)
        {
            CPList cellinfoList = new CPList();
            cellinfoList.Add(RPLinkingCellInfo.CreateProperty(null, RPLinkingCellType.DashboardSelector, dash, _action, (o, e) =>
            {
                DashboardCellClicked((RPSelectDashboardLinkCell)o);
            }));

            cellinfoList.Add(RPLinkingCellInfo.CreateProperty(null, RPLinkingCellType.DisplayName, dash, _action, (o, e) =>
            {
                LinkNameChanged((String)o);
            }));

            String sectionName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilters);
            // The filter section header becomes the target's title, a space, and the localized
            // section name.
            if (dash != null)
            {
                sectionName = dash.Title + " " + sectionName;
            }
            if (dash != null)
            {
                // Cross filters are left out. Each remaining global filter gets a row whose
                // callback opens the filter editor with that filter and the row's bool flag.
                CPList filters = DashboardDocumentUtils.GlobalFiltersExcludingCrossFilters(dash.GlobalFilters);
                for (int i = 0; i < filters.Count; i++)
                {
                    Infragistics.ReportPlus.DashboardModel.GlobalFilter filter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)filters[i];
                    cellinfoList.Add(RPLinkingCellInfo.CreateFilterProperty(sectionName, filter, _currentDash, dash, _action, (o, e) =>
                    {
                        LaunchFilterEditor((Infragistics.ReportPlus.DashboardModel.GlobalFilter)o, (bool)e);
                    }));
                }
            }

            // Replaces the whole row list and reloads the grid, so each call rebuilds every row
            // from _action and the given dashboard.
            _dsh.Data = cellinfoList;
            _grid.UpdateData(true);
        }
        /// <summary>
        /// The filter editor can return a different Action object, so the reference is replaced.
        /// Rows are rebuilt only when a target has already loaded; otherwise DashboardReceived will
        /// build them from the new action later.
        /// </summary>
        public void ActionUpdated(Infragistics.ReportPlus.DashboardModel.Action act)
        {
            _action = act;
            if(_dash != null)
            {
                SetItems(_dash);
            }
        }
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_grid, 0, 0, w, h);
        }

        public bool CanSave()
        {
            // Needs a loaded target and a non-empty title; a title of "" gives false even when a
            // dashboard has loaded.
            return _hasDashboard &&  _action.Title != null && _action.Title.Length > 0;
        }
        private void LinkNameChanged(String value)
        {
            _action.Title = value;
            _canSaveBlock(CanSave());
        }
        private void LaunchFilterEditor(Infragistics.ReportPlus.DashboardModel.GlobalFilter filter, bool isEdit)
        {
            EditFilterItem item = new EditFilterItem(filter, _dash, _action);
            _editFilterBlock(item, isEdit);
        }
        private void DashboardCellClicked(RPSelectDashboardLinkCell cell)
        {
            if(_featuresDelegate == null)
            {
                return;
            }
            // The selector popup is anchored to the cell's right button. A null result leaves the
            // current target unchanged.
            _featuresDelegate.ShowDashboardSelector(cell.RightButton, (o) =>
            {
                if (o != null)
                {
                    String id = (String)o;
                    DashboardChanged(id);
                }
            });
        }
        /// <summary>
        /// Parameters are reset only when the user picks a dashboard. The reload in the constructor
        /// keeps them.
        /// </summary>
        private void DashboardChanged(string id)
        {
            DashboardSelected(id);
            _action.Parameters = new System.Collections.Generic.List<Infragistics.ReportPlus.DashboardModel.ActionParameter>();
        }
        /// <summary>
        /// Does nothing without a features delegate. Otherwise it releases the previous dashboard,
        /// requests the new one, then records the id in the action and in _storedDashId.
        /// </summary>
        private void DashboardSelected(string dashId)
        {
            if (_featuresDelegate == null)
            {
                return;
            }
            if (_storedDashId != null)
            {
                _featuresDelegate.ReleaseLinkedDashboard(_storedDashId);
            }
            _featuresDelegate.GetLinkedDashboard(dashId, (o) =>
            {
                DashboardReceived((IDashboardDocument)o);
            });

            DashboardLinkingHelper.SetTargetDashboardId(_action, dashId);
            _storedDashId = dashId;
        }
        public override void Unload()
        {
            // Releases only when a dashboard id was recorded, matching the hold taken in
            // DashboardSelected.
            if (_featuresDelegate != null && _storedDashId != null)
            {
                _featuresDelegate.ReleaseLinkedDashboard(_storedDashId);
            }
            base.Unload();
        }
        /// <summary>
        /// Marks a target as present and reports the save state, then rebuilds the rows so the
        /// target's filters appear.
        /// </summary>
        private void DashboardReceived(IDashboardDocument dashboard)
        {
            _hasDashboard = true;
            _canSaveBlock(CanSave());
            _dash = dashboard;
            SetItems(_dash);
        }
        /// <summary>
        /// Turns saving off; the previously loaded dashboard and rows stay as they were.
        /// </summary>
        public void RevealFileRequestFailed(String fileId, CloudError error)
        {
            _hasDashboard = false;
            _canSaveBlock(CanSave());
        }
        public void RevealFileRemoved(String fileId)
        {
            
        }
    }

    /// <summary>
    /// Carries the filter to edit, the loaded target dashboard and the action being edited, from a
    /// filter row up to the owning controller.
    /// </summary>
    public class EditFilterItem
    {
        public Infragistics.ReportPlus.DashboardModel.GlobalFilter Filter;
        public IDashboardDocument TargetDashboard;
        public Infragistics.ReportPlus.DashboardModel.Action Action;
        public EditFilterItem(Infragistics.ReportPlus.DashboardModel.GlobalFilter fil, IDashboardDocument dash, Infragistics.ReportPlus.DashboardModel.Action act)
        {
            this.Filter = fil;
            this.TargetDashboard = dash;
            this.Action = act;
        }
    }
}
