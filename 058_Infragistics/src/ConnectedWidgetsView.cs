/*
 * Lists the current dashboard's widgets as cells, showing whether each is bound to the global
 * filter held in a FilterInfoSnapshot, and lets the user edit or remove that binding. Widgets
 * whose data spec is a resource or a text box are skipped both in the cells and in the header
 * count. Editing opens a date or general connection editor through the caller's show and hide
 * blocks. Its result either rewrites the widget's bindings and rebuilds the cells, or disconnects
 * the widget. Changes are tracked in the snapshot's dirtyWidgetIds, and the header text reports
 * connected against eligible widgets.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Csi;

namespace Infragistics
{
    public class ConnectedWidgetsView : RPEditorSettingsContentView, CPGridViewCellSetupDelegate
    {
        #region ivars
        /// <summary>
        /// Both delegates are marked [Weak]; _filterDelegate supplies the dashboard that
        /// CreateGridData and SetHeaderText read.
        /// </summary>
        [Weak]
        private FiltersInEditModeDelegate _filterDelegate;
        [Weak]
        private WidgetEditorDelegate _editorDelegate;
        private CPGridView _grid;
        private CPGridViewSingleFieldDynamicColumnDataSourceHelper _dsh;
        private FilterInfoSnapshot _snapshot;        
        private ExecutionBlock _connectionStateChanged;
        public ObjectExecutionBlock GetParentViewController;
        private double _calcWidth, _calcHeight;
        private string _headerText;
        private ObjectBlock _showBindingEditorBlock;
        private ExecutionBlock _hideBindingEditorBlock;
        private readonly IDataClientFactory dataClientFactory;
        #endregion

        public ConnectedWidgetsView(IDataClientFactory dataClientFactory, string contextId, FiltersInEditModeDelegate filtersDelegate, WidgetEditorDelegate editorDelegate, ExecutionBlock connectionStateChanged, FilterInfoSnapshot snapshot, ObjectBlock showBindingEditorBlock, ExecutionBlock hideBindingEditorBlock) : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;
            this._filterDelegate = filtersDelegate;
            this._editorDelegate = editorDelegate;
            this._connectionStateChanged = connectionStateChanged;
            this._snapshot = snapshot;
            this._showBindingEditorBlock = showBindingEditorBlock;
            this._hideBindingEditorBlock = hideBindingEditorBlock;
            // The column definition creates ConnectWidgetCell instances through CreateNewCell. The
            // grid data is built before the grid exists, so CreateGridData must not touch _grid.
            _dsh = new CPGridViewSingleFieldDynamicColumnDataSourceHelper(new CPGridViewColumnDefinition(ContextId, this, new CreateNewCellBlock((cellId) =>
            {
                return CreateNewCell(cellId);
            })), NativeUIUtility.Utility().Densify(175), 1);
            _dsh.Data = CreateGridData();            

            _grid = new CPGridView(ContextId);            
            _grid.SetDataSource(_dsh);
            _grid.HeaderHeight = 0.0;
            _grid.ColumnSpacing = CurrentTheme.Padding10;
            _grid.RowSpacing = CurrentTheme.Padding10;
            _grid.RowSeparatorHeight = 0;
            _grid.SetScrollBarVisiblitity(false, false);
            _grid.AlwaysBounceHorizontal = false;
            _grid.AlwaysBounceVertical = false;

            // Each new view starts with an empty dirty list, so only connection changes made
            // through this view are recorded in the snapshot.
            _snapshot.dirtyWidgetIds.Clear();

            this.AddSubview(_grid);
            SetHeaderText();
        }
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double y = CurrentTheme.LargeHitSize;
            // The grid starts one row spacing above the view's top edge. Its height leaves
            // LargeHitSize free, matching the header height counted in CalculateSizeToFit.
            MeasureView(_grid, 0, -_grid.RowSpacing, w, h - y);
        }
        /// <summary>
        /// The column count uses the width widened by two column spacings. Rows are found by
        /// rounding up, and the data source is resized before RowHeight is read. For example, 5
        /// widgets in 2 columns gives 3 rows. With LargeHitSize=48, RowHeight=100 and RowSpacing=10
        /// the height is 48+300+40=388. With no widgets it is LargeHitSize plus one spacing.
        /// </summary>
        public override void CalculateSizeToFit(double limitWidth)
        {
            var w = _grid.ColumnSpacing * 2 + limitWidth;
            var numOfColumns = _dsh.CalculateNumberOfColumns(w, 0);
            var numOfRows = (int)Math.Ceiling((double)_dsh.Data.Count / numOfColumns);
            _dsh.OnSizeChanged(_grid, w, 0);

            _calcWidth = limitWidth;
            // total height is the header height and the number of rows * the row height + as many row spaces there are rows +1
            _calcHeight = CurrentTheme.LargeHitSize + numOfRows * _grid.RowHeight + (numOfRows + 1) * _grid.RowSpacing;
        }
        public override double GetCalculatedWidth()
        {
            return _calcWidth;
        }
        public override double GetCalculatedHeight()
        {
            return _calcHeight;
        }
        private ConnectWidgetCell CreateNewCell(string cellId)
        {
            return new ConnectWidgetCell(ContextId, cellId);
        }
        /// <summary>
        /// Builds one ConnectWidgetCellInfo per eligible widget. Each info carries the widget, the
        /// dashboard, the snapshot's global filter, its displayed field name and Field, and the
        /// widget's current binding to that filter. It also carries callbacks for editing and for
        /// connection changes. The filter and field lookups give the same values for every widget.
        /// </summary>
        public CPList CreateGridData()
        {
            var gridItems = new CPList();

            var doc = _filterDelegate.GetCurrentDashboard();
            var widgets = doc.Widgets;
            var numOfWidgets = widgets.Count;
            for (int i = 0; i < numOfWidgets; i++)
            {
                Infragistics.ReportPlus.DashboardModel.Widget wid = (Infragistics.ReportPlus.DashboardModel.Widget)widgets[i];
                if (wid.DataSpec is Infragistics.ReportPlus.DashboardModel.ResourceDataSpec || wid.DataSpec is Infragistics.ReportPlus.DashboardModel.TextBoxDataSpec)
                {
                    continue;
                }

                bool isConnected = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.IsWidgetBoundToGlobalFilter(wid, (Infragistics.ReportPlus.DashboardModel.GlobalFilter)_snapshot.GetFilter());
                // now need to get the field and the display name for the field
                Infragistics.ReportPlus.DashboardModel.GlobalFilter filter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)_snapshot.GetFilter();
                string displayedField = FiltersUtility.Utility(ContextId).GetFilterFieldName(filter);
                Infragistics.ReportPlus.DashboardModel.Field field = FiltersUtility.Utility(ContextId).GetFieldForNameFromFilter(filter, displayedField);

                ConnectWidgetCellInfo info = new ConnectWidgetCellInfo();
                info.vizName = wid.Title;
                info.isFilterConnectedToWidget = isConnected;
                info.widget = wid;
                info.dashboard = doc;
                info.snapshot = _snapshot;
                info.field = field;
                info.filter = filter;
                info.displayedField = displayedField;
                info.editWidgetConnectionAction = new ObjectBlock((obj) => 
                {
                    EditWidgetConnection((ConnectWidgetCellInfo)obj);
                });
                info.binding = FiltersUtility.GetBinding(wid, filter);
                // Records the widget's Id in dirtyWidgetIds at most once, comparing with Equals,
                // so repeated toggles don't add duplicates. It then refreshes the header text and
                // notifies the owner if a callback was given.
                info.connectionStateChangedAction = new ObjectBlock((obj) =>
                {
                    var w = (Infragistics.ReportPlus.DashboardModel.Widget)obj;
                    bool containsWidget = false;
                    for (int j = 0; j < _snapshot.dirtyWidgetIds.Count; j++)
                    {
                        if (_snapshot.dirtyWidgetIds[j].Equals(w.Id))
                        {
                            containsWidget = true;
                            break;
                        }
                    }
                    if (!containsWidget)
                    {
                        _snapshot.dirtyWidgetIds.Add(w.Id);
                    }

                    SetHeaderText();
                    if (_connectionStateChanged != null)
                    {
                        _connectionStateChanged();
                    }
                });
                gridItems.Add(info);
            }            

            return gridItems;
        }
        public void UpdateData()
        {
            _dsh.Data = CreateGridData();
            _grid.UpdateData(true);
        }
        public string GetHeaderText()
        {
            return _headerText;
        }
        /// <summary>
        /// Counts every widget, subtracts each resource or text-box widget, and counts those still
        /// bound to the filter. For example, 6 widgets with 1 text box and 3 bound fill the
        /// localized template with {0}=3 and {1}=5. The result is only stored; GetHeaderText
        /// returns it.
        /// </summary>
        private void SetHeaderText()
        {
            var doc = _filterDelegate.GetCurrentDashboard();

            int numberOfConnected = 0;
            int totalAppliedWidgets = doc.Widgets.Count; // Number of widgets only;

            var widgets = doc.Widgets;
            var numOfWidgets = widgets.Count;
            for (int i = 0; i < numOfWidgets; i++)
            {
                Infragistics.ReportPlus.DashboardModel.Widget wid = (Infragistics.ReportPlus.DashboardModel.Widget)widgets[i];
                if (wid.DataSpec is Infragistics.ReportPlus.DashboardModel.ResourceDataSpec || wid.DataSpec is Infragistics.ReportPlus.DashboardModel.TextBoxDataSpec)
                {
                    totalAppliedWidgets--; // cannot be affected by any combination of filters at the moment
                    continue;
                }
                if (Infragistics.ReportPlus.DataLayer.DashboardModelUtils.IsWidgetBoundToGlobalFilter(wid, (Infragistics.ReportPlus.DashboardModel.GlobalFilter)_snapshot.GetFilter()))
                {
                    numberOfConnected++;
                }
            }

            string text = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NumberOfConnectedVisualizations);
            text = NativeStringUtility.Replace(text, "{0}", numberOfConnected.ToString());
            text = NativeStringUtility.Replace(text, "{1}", totalAppliedWidgets.ToString());

            _headerText = text;
        }

        #region actions

        public void CellClicked(CPGridViewCellBase cell)
        {

        }

        /// <summary>
        /// Offers two overflow actions in separate groups: Edit opens the binding editor for the
        /// cell's widget, and Disconnect removes its binding at once.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            CPList items = new CPList();
            var showEditAction = new CPPopupListItem(ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit),
                cell, new CancellableObjectBlock((obj) =>
                {
                    var info = (ConnectWidgetCellInfo)cell.Data;
                    EditWidgetConnection(info);

                    return true;
                }));
            items.Add(showEditAction.WithGroupInfo(CPPopupListItemBase.OverflowItemGroupOpenActions));
            items.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetPlugIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Disconnect), cell, new CancellableObjectBlock((obj) =>
            {
                Disconnect(cell);
                return true;
            })).WithGroupInfo(CPPopupListItemBase.OverflowItemGroupDocument));

            return items;
        }
        /// <summary>
        /// Removes the widget's binding to the global filter being edited in the snapshot, then
        /// clears the cell's connected flag and binding so it shows as disconnected. It also passes
        /// the widget to the editor delegate's proxy when one is set.
        /// </summary>
        private void Disconnect(CPGridViewCellBase cell)
        {
            var info = (ConnectWidgetCellInfo)cell.Data;
            // in the connect/disconnect scenario, we need to grab the filter we are also editing and disconnect it from the widget
            // and remove the fitler value (selection) from the edited info as well.
            var gFilter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)_snapshot.GetFilter();
            FiltersUtility.DisconnectWidgetFromGlobalFilter(info.widget, gFilter);

            // Force the widget to appear disabled until its saved
            info.isFilterConnectedToWidget = false;
            info.binding = null;

            ((ConnectWidgetCell)cell).ConnectedStateChanged(true);

            if (_editorDelegate != null)
            {
                _editorDelegate.GetWidgetProxy().SetWidget(info.widget);
            }
        }
        /// <summary>
        /// Whether a binding exists is decided when the editor opens, and that flag is captured for
        /// the editor's callback, so a missing binding is appended rather than replaced. Date
        /// filters use an editor that returns two bindings; other filters return one. In both cases
        /// a null result means disconnect, and cancelling only hides the editor.
        /// </summary>
        private void EditWidgetConnection(ConnectWidgetCellInfo info)
        {
            var gFilter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)_snapshot.GetFilter();
            var theBinding = FiltersUtility.GetBinding(info.widget, gFilter);
            bool createNewBinding = theBinding == null;

            CPViewBase connectionEditor = null;
            if (_snapshot.isDateFilter)
            {
                var updateBlock = new DoubleObjectBlock((obj, obj2) => 
                {
                    HideBindingEditor();
                    if (obj == null)
                    {
                        DisconnectBinding(info);
                        return;
                    }
                    UpdateBinding(createNewBinding,(Infragistics.ReportPlus.DashboardModel.Binding)obj, (Infragistics.ReportPlus.DashboardModel.Binding)obj2, info);
                });
                var secondBinding = FiltersUtility.Utility(ContextId).GetSecondBinding(info.widget, gFilter);
                connectionEditor = new DateFilterConnectionEditorView(dataClientFactory, ContextId, (Infragistics.ReportPlus.DashboardModel.DateGlobalFilter)gFilter, info.widget, theBinding, secondBinding, _snapshot, updateBlock, null, new ExecutionBlock(() => 
                {
                    HideBindingEditor();
                }));
            }
            else 
            {
                ObjectBlock updateBlock = new ObjectBlock((obj) =>
                {
                    HideBindingEditor();
                    if (obj == null)
                    {
                        DisconnectBinding(info);
                        return;
                    }
                    UpdateBinding(createNewBinding, (Infragistics.ReportPlus.DashboardModel.Binding)obj, null, info);
                });

                connectionEditor = new GlobalFilterConnectionEditorView(dataClientFactory, ContextId, gFilter, info.widget, theBinding, _snapshot, updateBlock, null, new ExecutionBlock(() =>
                {
                    HideBindingEditor();
                }));
            }
            _showBindingEditorBlock(connectionEditor);
        }
        private void HideBindingEditor() 
        {
            _hideBindingEditorBlock();
        }
        /// <summary>
        /// New bindings are appended, with the second one only when present. Existing ones are
        /// replaced for this filter through ReplaceBindings, which returns the new list. UpdateData
        /// then rebuilds every cell from the model, re-reading connection state and bindings.
        /// </summary>
        private void UpdateBinding(bool createNewBinding, Infragistics.ReportPlus.DashboardModel.Binding binding, Infragistics.ReportPlus.DashboardModel.Binding secondBinding, ConnectWidgetCellInfo info)
        {
            if (createNewBinding)
            {
                info.widget.DataSpec.Bindings.Bindings.Add(binding);
                if (secondBinding != null) 
                {
                    info.widget.DataSpec.Bindings.Bindings.Add(secondBinding);
                }
            }
            else 
            {
                var gFilter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)_snapshot.GetFilter();
                info.widget.DataSpec.Bindings.Bindings = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.ReplaceBindings(info.widget.DataSpec.Bindings.Bindings, gFilter, binding, secondBinding);
            }            
            
            info.isFilterConnectedToWidget = true;            
            // now find the item and update the view
            UpdateData();
        }
        /// <summary>
        /// Finds the visible cell whose Data is this same info object (reference comparison) and
        /// disconnects through it. If that cell is not among the visible cells, nothing is
        /// disconnected.
        /// </summary>
        private void DisconnectBinding(ConnectWidgetCellInfo info)
        {
            var path = _grid.VisibleCellsPaths;
            for (int  j = 0; j < path.Count; j++) 
            {
                var cellAtPath = _grid.CellAtPath((CPCellPath)path[j]);
                if (cellAtPath.Data == info) 
                {
                    Disconnect(cellAtPath);
                    return;
                }
            }
        }
        private void BindingDisconnected(ConnectWidgetCellInfo info) 
        {
            if (_editorDelegate != null)
            {
                _editorDelegate.GetWidgetProxy().SetWidget(info.widget);
            }
        }
        /// <summary>
        /// The header count is recomputed each time a cell receives its data.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase cell)
        {
            SetHeaderText();
        }
        #endregion
    }
}
