/*
 * Renders one JSONTreeNode as a row in an expandable tree grid. The row shows the node's title and
 * value, is indented by path depth, and carries an icon picked from the node's data type.
 * Expansion is deferred. AnimateRowExpansion loads data and tells the cell delegate about the new
 * state instead of animating. ReadyToAnimate later supplies the number of changed rows, which
 * GetChangeCount hands back to the base class once ReadyToExpandCollapse runs.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Providers.JSON.CfgEditor;

namespace Infragistics {

    public class JsonAdvancedSelectorTreeCell : CPGridViewItemTreeCell {

        public JsonAdvancedSelectorTreeCell(string contextId, string id, GridVisualizationCellDelegate cellDelegate, JsonModelListenerDelegate modelDelegate) : base(contextId, CPTheme.ItemGuideStyleMedium, id) {
            _cellDelegate = cellDelegate;
            _modelDelegate = modelDelegate;
        }

        /// <summary>
        /// Rather than animating here, this loads data and reports IsExpanded with the column and
        /// row index; Path is cast to CPRowPath to get the row.
        /// </summary>
        protected override void AnimateRowExpansion(bool isExpanded, bool adjustScrollPositions, double duration, ExecutionBlock finished) {

            LoadDataForExpansion();
            
            // Without a delegate or a path, only LoadDataForExpansion runs.
            if (_cellDelegate != null && Path != null) {
                _cellDelegate.RowExpansionChanged(IsExpanded, Path.ColumnIndex, ((CPRowPath)Path).RowIndex);    
            }
        
        }

        /// <summary>
        /// The count is stored before ReadyToExpandCollapse so that GetChangeCount returns it
        /// during the expand or collapse.
        /// </summary>
        public void ReadyToAnimate(int changeCount) {
            _changeCount = changeCount;
            ReadyToExpandCollapse();
            GridView.RefreshVisibleCells(false);
        }
        
        protected override int GetChangeCount(bool isExpanded) {
            return _changeCount;
        }

        protected override void DataSet() {
            
            base.DataSet();

            JSONTreeNode node = (JSONTreeNode)Data;

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            if (node != null) {

                TextLabel.SetText(JsonNodeUtility.GetNodeTitle(node));
                
                // A node with no value leaves the subtext empty instead of showing a string.
                var val = (node.Value != null) ? node.Value.ToString() : null;
                
                SubTextLabel.SetText(val);
                SubTextLabel.SetTextWrapping(false);

                // The expanded state is kept on the node as a bool in UserInfo; a node without it
                // starts collapsed.
                var exp = node.UserInfo != null ? (bool)node.UserInfo : false;

                IndentLevel = node.Path.Depth - 1;

                // Only containers with at least one child can expand. Other rows are disabled but
                // keep full opacity so they still read normally.
                IsExpandable = node.IsContainer && node.ChildCount > 0;
                IsExpanded = exp;

                if (IsExpandable) {
                    Enable();
                    ExpansionHitArea = CPGridViewCellItemHitArea.ExpansionButton;
                } else {
                    Disable();
                    IgnoreDisabledOpacity = true;
                }

                SetCornerRadius(0);

                EditMode = CPGridViewCheckBoxEditMode.None;
                
                if (node.DataType == JSONDataType.Dictionary) {
                    SetIcon(EMIcons.Icons().GetDictionaryIcon());
                    SetIconColor(CurrentTheme.ForegroundColor.Color);
                } else if (node.DataType == JSONDataType.List) {
                    SetIcon(EMIcons.Icons().GetArrayIcon());
                    SetIconColor(CurrentTheme.ForegroundColor.Color);
                } else if (node.DataType == JSONDataType.Double) {
                    SetIcon(EMIcons.Icons().GetNumericIcon(ContextId));
                    SetIconColor(CurrentTheme.NumericTypeColor.Color);
                } else if (node.DataType == JSONDataType.String) {
                    // String nodes are checked against the model's columns, and containers use
                    // their path with a prop segment added. A path with no column (-1) or a Text
                    // column gets the string icon. A column of any other type gets the date icon.
                    var m = _modelDelegate.GetJsonModel();
                    var delimiter = node.IsContainer ? node.Path.PathByAddingSegmentWithProp() : node.Path; 
                    int i = m.GetColumnIndex(delimiter);
                    if (i == -1 || m.GetColumnType(i) == Infragistics.ReportPlus.DashboardModel.DashboardDataType.Text) {
                        SetIcon(EMIcons.Icons().GetStringIcon(ContextId));
                        SetIconColor(CurrentTheme.TextTypeColor.Color);
                    } else {
                        SetIcon(EMIcons.Icons().GetDateIcon(ContextId));
                        SetIconColor(CurrentTheme.DateTypeColor.Color);                        
                    }                    
                } else if (node.DataType == JSONDataType.Bool) {
                    SetIcon(EMIcons.Icons().GetBoolIcon(ContextId));
                    SetIconColor(CurrentTheme.NumericTypeColor.Color);
                } else if (node.DataType == JSONDataType.Null) {
                    SetIcon(EMIcons.Icons().GetNullIcon());
                    SetIconColor(CurrentTheme.ForegroundColor.Color);
                } else {
                    SetIcon(null);
                }
            }
        }

        [Weak]
        JsonModelListenerDelegate _modelDelegate;
        [Weak]
        GridVisualizationCellDelegate _cellDelegate;
        
        int _changeCount;

    }
}
