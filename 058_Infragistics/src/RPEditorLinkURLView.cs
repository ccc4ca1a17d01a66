/*
 * Edits a link that opens a URL, as a grid with a URL row and a display-name row. Both rows write
 * straight into the shared Action. After each edit, the result of CanSave is passed to
 * _canSaveBlock so the owner can enable or disable saving.
 */
using System;
using System.Windows.Controls;

namespace Infragistics
{
    public class RPEditorLinkURLView : CPViewBase
    {
        private CPGridView _grid;
        /// <summary>
        /// Data source for the grid; SetItems replaces its Data with the two rows and reloads the
        /// grid.
        /// </summary>
        private RPLinkingDSH _dsh;
        private Infragistics.ReportPlus.DashboardModel.Action _action;
        private ExecutionBoolBlock _canSaveBlock;
        private CPList _schema;
        private Infragistics.ReportPlus.DashboardModel.DashboardActionTriggerType _trigger;

        public RPEditorLinkURLView(String contextId, Infragistics.ReportPlus.DashboardModel.Action action, CPList schema, Infragistics.ReportPlus.DashboardModel.DashboardActionTriggerType trigger, ExecutionBoolBlock canSaveBlock) : base(contextId)
        {
            _action = action;
            _schema = schema;
            _trigger = trigger;
            _canSaveBlock = canSaveBlock;
            _grid = new CPGridView(this.ContextId);
            _grid.RowSeparatorColor = this.CurrentTheme.MainBackgroundColor.Native;
            _grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _grid.HeaderHeight = 0;
            this.AddSubview(_grid);

            _dsh = new RPLinkingDSH(this.ContextId, _schema, trigger);
            _grid.SetDataSource(_dsh);

            // Builds the rows right away; unlike the dashboard view, this view has nothing to load
            // first.
            SetItems();
        }
        private void SetItems()
        {
            CPList cellinfoList = new CPList();
            // The row's callback receives the edited text as its first argument.
            cellinfoList.Add(RPLinkingCellInfo.CreateProperty(null, RPLinkingCellType.URL, null, _action, (o, e) =>
            {
                UrlTextChanged((String)o);
            }));
            cellinfoList.Add(RPLinkingCellInfo.CreateProperty(null, RPLinkingCellType.DisplayName, null, _action, (o, e) =>
            {
                LinkNameChanged((String)o);
            }));
            _dsh.Data = cellinfoList;
            _grid.UpdateData(true);
        }
        private void ShowLinkTargetList(RPLinkTargetCell cell)
        {
            CPList items = new CPList();

            items.Add(new CPPopupListItem(this.ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewTab), _action.Target == Infragistics.ReportPlus.DashboardModel.DashboardUrlTargetType.NewTab, Infragistics.ReportPlus.DashboardModel.DashboardUrlTargetType.NewTab, cell.CurrentHeight, (o) =>
            {
                RPLinkingCellInfo data = (RPLinkingCellInfo)cell.Data;
                data.DisplayNameLocalizationKey = EMLocalizationKeys.NewTab;
                TargetChanged(cell, Infragistics.ReportPlus.DashboardModel.DashboardUrlTargetType.NewTab);
                return true;
            }));
            items.Add(new CPPopupListItem(this.ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CurrentTab), _action.Target == Infragistics.ReportPlus.DashboardModel.DashboardUrlTargetType.CurrentTab, Infragistics.ReportPlus.DashboardModel.DashboardUrlTargetType.CurrentTab, cell.CurrentHeight, (o) =>
            {
                RPLinkingCellInfo data = (RPLinkingCellInfo)cell.Data;
                data.DisplayNameLocalizationKey = EMLocalizationKeys.CurrentTab;
                TargetChanged(cell, Infragistics.ReportPlus.DashboardModel.DashboardUrlTargetType.CurrentTab);
                return true;
            }));

            cell.ShowCellPopup(items);
        }
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_grid, 0, 0, w, h);
        }

        /// <summary>
        /// Both the URL and the title must be non-empty. For example, URL "example.org" with title
        /// "" gives false.
        /// </summary>
        public bool CanSave()
        {
            return _action.Url != null && _action.Url.Length > 0 && _action.Title != null && _action.Title.Length > 0;
        }
        private void UrlTextChanged(String text)
        {
            // The raw text is stored as typed. The controller adds a scheme prefix only when the
            // link is saved.
            _action.Url = text;
            _canSaveBlock(CanSave());
        }
        private void LinkNameChanged(String value)
        {
            _action.Title = value;
            _canSaveBlock(CanSave());
        }
        private void TargetChanged(RPLinkTargetCell cell, Infragistics.ReportPlus.DashboardModel.DashboardUrlTargetType targetType)
        {
            _action.Target = targetType;
            cell.InvalidateData();
        }
    }
}
