/*
 * Shows a JSON tree as a grid with one row per visible node: a tree column for expanding and
 * collapsing, plus two fixed right columns of toggle cells, one for row filters and one for
 * columns. The view flattens the expanded part of the tree into a list that feeds the grid's data
 * source helper. Expanding a node either reuses children that are already loaded or calls an
 * outside block to fetch them, and JsonChildrenLoaded then rebuilds the rows. Toggle cells read
 * the shared editor model through the view and report clicks back to it. The view clones the
 * model, changes the live one, and passes the prior copy to the modelChanged block.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Editing;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics.ReportPlus.DataLayer.Providers.JSON.CfgEditor;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// One row's toggle button, used in either the filter column or the column-selection column.
    /// isFilter fixes the mode for the cell's lifetime. The cell hides itself when its node can't
    /// take the action of that mode.
    /// </summary>
    public class JsonAdvancedSelectorTreeSelectionCell : CPGridViewItemOverflowCell
    {
        private bool _isFilter;
        [Weak]
        private JsonSelectionCellDelegate _selectorDelegate;
        [Weak]
        private JsonModelListenerDelegate _modelDelegate;
        /// <summary>
        /// Fetched again on every DataSet, so a reused cell always checks against the model the
        /// view currently holds.
        /// </summary>
        private JSONEditorModel _jsonModel;
        private bool _isSelected;
        public JsonAdvancedSelectorTreeSelectionCell(string contextId, string id, bool isFilter, JsonSelectionCellDelegate selectorDelegate, JsonModelListenerDelegate modelDelegate) : base(contextId, CPTheme.ItemGuideStyleMedium, id)
        {
            _isFilter = isFilter;
            _selectorDelegate = selectorDelegate;
            _modelDelegate = modelDelegate;
            SetCornerRadius(0);
            // The cell is disabled but still drawn at full opacity, and clicks arrive through
            // OverflowClickedAction.
            Disable();
            IgnoreDisabledOpacity = true;
            OverflowClickedAction = new ObjectBlock((Object o) =>
            {
                NotifyClicked();
            });
        }
        protected override void DataSet()
        {
            base.DataSet();
            // Data is one of the view's flattened JSONTreeNode rows.
            JSONTreeNode node = (JSONTreeNode)Data;
            _jsonModel = _modelDelegate.GetJsonModel();
            if (_isFilter)
            {
                // Only container nodes whose path yields rows can be filtered. The selected state
                // shows whether the last path segment carries an include-row filter.
                if(node.IsContainer && _jsonModel.RowsFoundInPath(node.Path))
                {
                    IsCellSelected = _jsonModel.IsLastSegmentIncludeRowFilter(node.Path);
                    IsCellHidden(false);
                } else
                {
                    IsCellHidden(true);
                }
            } else
            {
                // Containers are checked through a child path with a property segment added, and
                // leaves through their own path. SelectorCellClicked uses the same mapping, so
                // what is shown and what is changed agree.
                JSONPathExpression path = node.IsContainer ? node.Path.PathByAddingSegmentWithProp() : node.Path;
                bool isColumn = _jsonModel.IsColumn(path);
                bool canAddColumn = _jsonModel.CanAddColumn(path);
                // Visible when the path is already a column, so it can be removed, or when it can
                // be added.
                bool isVisible = isColumn || canAddColumn;
                IsCellSelected = isColumn;
                IsCellHidden(!isVisible);
            }
        }
        /// <summary>
        /// Besides hiding the cell, also clears its background to fully transparent so no item
        /// color shows in the empty slot.
        /// </summary>
        private void IsCellHidden(bool isCellHidden)
        {
            IsHidden = isCellHidden;
            if (isCellHidden)
            {
                SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
            } else
            {
                SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            }
        }
        /// <summary>
        /// Setting the value restyles the button. Filter mode uses filled or outline filter icons
        /// in the foreground color. Column mode uses selected or unselected icons in the checked
        /// color.
        /// </summary>
        public bool IsCellSelected
        {
            get
            {
                return _isSelected;
            }
            set
            {
                _isSelected = value;
                if (_isFilter)
                {
                    OverFlowButton.SetColor(_isSelected ? CurrentTheme.ForegroundColor.Native : CurrentTheme.UncheckedColor.Native);
                    OverFlowButton.SetIcon(_isSelected ? EMIcons.Icons().GetFilterIcon() : EMIcons.Icons().GetFilterOutlineIcon());
                } else
                {
                    OverFlowButton.SetColor(_isSelected ? CurrentTheme.CheckedColor.Native : CurrentTheme.UncheckedColor.Native);
                    OverFlowButton.SetIcon(_isSelected ? UIPathIcons.Icons().GetSelectedIcon(ContextId) : UIPathIcons.Icons().GetUnselectedIcon(ContextId));
                }
                OverFlowButton.Update();
            }
        }
        /// <summary>
        /// Deselecting always toggles at once. Selecting may first ask a Yes/No question, and then
        /// toggles only after an answer is picked. For example, an unselected Number node whose
        /// value is "12.5" shows the number prompt, and choosing Yes calls
        /// SelectorCellClicked(isFilter, node, true, false, true).
        /// </summary>
        private void NotifyClicked()
        {
            if(_selectorDelegate != null)
            {
                JSONTreeNode node = (JSONTreeNode)Data;
                // The number prompt appears only when the value is non-null and parses as a
                // culture-invariant number.
                if (!IsCellSelected && node.DataType == JSONDataType.Number && node.Value != null && NativeStringUtility.IsCultureInvariantNumber(node.StringValue))
                {
                    ShowFormatToNumberOption(new CancellableObjectBlock((object accepted) =>
                    {
                        IsCellSelected = !IsCellSelected;
                        _selectorDelegate.SelectorCellClicked(_isFilter, node, IsCellSelected, false, (bool)accepted);
                        return true;
                    }));
                }
                else if (!IsCellSelected && (node.GuessedDateTimeFormatForValue != null || node.GuessedDateTimeFormatForKey != null))
                {
                    CPList options = new CPList();
                    CancellableObjectBlock block = new CancellableObjectBlock((o) =>
                    {
                        IsCellSelected = !IsCellSelected;
                        // Both popup items share this block. Yes passes true and No passes false,
                        // and that value becomes convertToDate.
                        _selectorDelegate.SelectorCellClicked(_isFilter, node, IsCellSelected, (bool)o, false);
                        return true;
                    });
                    options.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), true, block));
                    options.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), false, block));
                    CPPopupManager.ShowList(this, null, options, CPPopupPosition.Auto, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FormatToDate), null);
                } else
                {
                    // Plain toggle with no conversion.
                    IsCellSelected = !IsCellSelected;
                    _selectorDelegate.SelectorCellClicked(_isFilter, node, IsCellSelected, false, false);
                }
            }
        }
        /// <summary>
        /// Both items call the same callback. Only the true/false payload differs, and the callback
        /// reads it as convertToNumber.
        /// </summary>
        private void ShowFormatToNumberOption(CancellableObjectBlock callback)
        {
            CPList options = new CPList();
            options.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), true, callback));
            options.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), false, callback));
            CPPopupManager.ShowList(this, null, options, CPPopupPosition.Auto, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FormatToNumber), null);
        }
        /// <summary>
        /// Reports left content so the overflow button is placed by LayoutLeftContentArea.
        /// </summary>
        public override bool HasLeftContent
        {
            get
            {
                return true;
            }
        }
        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutLeftContentArea(index, x, guide);
            LayoutButton(OverFlowButton, true, true, x, guide);
        }
    }
    /// <summary>
    /// Hosts the grid and optional tab label, and serves as delegate for its cells: expansion
    /// events come from tree cells, and clicks and model access from selection cells.
    /// </summary>
    public class JsonAdvancedSelectorTreeView : CPViewBase, GridVisualizationCellDelegate, JsonSelectionCellDelegate, JsonModelUpdateDelegate, JsonModelListenerDelegate
    {
        private CPGridView _grid;
        private CPLabel _tabLabel;
        private CPGridViewDatasourceHelper _dsh;
        private JSONTreeNode _rootNode;
        /// <summary>
        /// Visible rows in display order, with the root excluded. LoadGrid rebuilds the list from
        /// scratch.
        /// </summary>
        private CPList _flattenedData;
        private int _largestDepth;
        private CPGridViewColumnDefinition _treeCol;
        private JSONEditorModel _model;
        /// <summary>
        /// Recorded by RowExpansionChanged and read back when children arrive, which may happen
        /// later from an outside load.
        /// </summary>
        private bool _isExpanding;
        private int _expandingRowIndex, _expandingColIndex;
        private ObjectBlock _expandNodeBlock;
        private ObjectBlock _modelChanged;
        private bool _isTabbedView;
        public JsonAdvancedSelectorTreeView(string contextId, string labelText, ObjectBlock expandNodeBlock, ObjectBlock modelChanged) : base(contextId)
        {
            _expandNodeBlock = expandNodeBlock;
            _modelChanged = modelChanged;
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _grid = new CPGridView(contextId);
            // Zero header height leaves only data rows.
            _grid.HeaderHeight = 0;
            _grid.IsFocusable = false;
            _grid.RowHeight = CurrentTheme.SmallHitSize;
            _grid.SelectionType = CPGridViewSelectionType.MultiCell;
            AddSubview(_grid);

            _dsh = new CPGridViewDatasourceHelper(ContextId);
            // Columns come only from the definitions added in SetupGrid.
            _dsh.AutoGenerateColumns = false;
            _grid.SetDataSource(_dsh);

            _tabLabel = new CPLabel(ContextId);
            _tabLabel.SetText(labelText);
            _tabLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _tabLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            AddSubview(_tabLabel);
            // The progress indicator stays until the first tree arrives and JsonRootNodeLoaded
            // hides it.
            ProgressHelper.ShowProgress(this);
            SetupGrid();
        }
        private void JsonRootNodeLoaded()
        {
            // Reset before flattening so the depth reflects only the new tree.
            _largestDepth = 0;
            LoadGrid();
            double columnWidth = CurrentTheme.Padding20;
            double indent = NativeUIUtility.Utility().Densify(250);
            _grid.UpdateData(true);
            ProgressHelper.HideProgress(this, true);
        }
        private void LoadGrid()
        {
            _flattenedData = new CPList();
            // The root goes in as isRoot, so the root itself is not a row but its children are
            // always listed whatever its expansion flag.
            FlattenTree(_rootNode, true);
            _dsh.Data = _flattenedData;
        }
        private void SetupGrid()
        {
            _treeCol = new CPGridViewColumnDefinition(ContextId, null, new CreateNewCellBlock((string id) =>
             {
                 return CreateExpansionCell(id);
             }));
            // Order matters: the tree column comes first, then the filter column and the column
            // toggle as fixed right columns, each one hit-size wide.
            _dsh.ColumnDefinitions.Add(_treeCol);
            CPGridViewColumnDefinition filterCol = new CPGridViewColumnDefinition(ContextId, null, new CreateNewCellBlock((string id) =>
            {
                return CreateFilterCell();
            }));
            filterCol.Width = CPColumnWidth.CreateWithFixedWidth(CurrentTheme.SmallHitSize);
            _dsh.FixedRightColumnDefinitions.Add(filterCol);
            CPGridViewColumnDefinition col = new CPGridViewColumnDefinition(ContextId, null, new CreateNewCellBlock((string id) =>
            {
                return CreateCheckboxCell();
            }));
            col.Width = CPColumnWidth.CreateWithFixedWidth(CurrentTheme.SmallHitSize);
            _dsh.FixedRightColumnDefinitions.Add(col);
            _dsh.InvalidateData();
        }
        private JsonAdvancedSelectorTreeCell CreateExpansionCell(string id)
        {
            JsonAdvancedSelectorTreeCell cell = new JsonAdvancedSelectorTreeCell(ContextId, "cell", this, this);
            return cell;
        }
        private JsonAdvancedSelectorTreeSelectionCell CreateFilterCell()
        {
            JsonAdvancedSelectorTreeSelectionCell cell = new JsonAdvancedSelectorTreeSelectionCell(ContextId, "jsonFilterCell", true, this, this);
            return cell;
        }
        private JsonAdvancedSelectorTreeSelectionCell CreateCheckboxCell()
        {
            JsonAdvancedSelectorTreeSelectionCell cell = new JsonAdvancedSelectorTreeSelectionCell(ContextId, "jsonCBCell", false, this, this);
            return cell;
        }
        //left tree generation:
        private void FlattenTree(JSONTreeNode node, bool isRoot)
        {
            if (!isRoot)
            {
                _flattenedData.Add(node);
            }
            CPList children = node.GetOrderedChildren();
            bool isExpanded = node.UserInfo != null && (bool)node.UserInfo;
            if (children != null && (isExpanded || isRoot))
            {
                for (int i = 0; i < children.Count; i++)
                {
                    JSONTreeNode child = (JSONTreeNode)children[i];
                    // Tracks the largest child path depth minus one among the listed nodes.
                    _largestDepth = Math.Max(_largestDepth, child.Path.Depth - 1);
                    FlattenTree(child, false);
                }
            }
        }
        /// <summary>
        /// Triggers a relayout so SizeChanged shows or hides the label.
        /// </summary>
        public void IsTabbedView(bool isTabbledView)
        {
            _isTabbedView = isTabbledView;
            TriggerSizeChanged();
        }
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double y = 0;
            if (_treeCol != null)
            {
                // The tree column takes the full percent width, and the fixed right columns are
                // laid out separately.
                _treeCol.Width = CPColumnWidth.CreateWithPercentWidth(1, w);
            }
            if (_isTabbedView)
            {
                _tabLabel.IsHidden = false;
                _tabLabel.CalculateSizeToFit();
                double x = CurrentTheme.Padding20;
                double innerPadding = CurrentTheme.Padding10;
                double labelHeight = _tabLabel.GetCalculatedHeight();
                // With Padding10 = 10 and a label height of 20, the label sits at y = 10 and the
                // grid starts at y = 40.
                y += innerPadding;
                MeasureView(_tabLabel, x, y, w, labelHeight, CurrentTheme.DisabledOpacity);
                y += innerPadding + labelHeight;
            } else
            {
                _tabLabel.IsHidden = true;
            }
            MeasureView(_grid, 0, y, w, h - y);
        }
        /// <summary>
        /// Finds the expanding node from the visible cell or, if that cell is off screen, from the
        /// saved row index in the current list. The index is read before LoadGrid rebuilds the
        /// list, so it still points at the node. The row count is then either the number of fetched
        /// children or the node's already loaded, recursively expanded rows.
        /// </summary>
        public void JsonChildrenLoaded(CPList children)
        {
            JsonAdvancedSelectorTreeCell cell = GetExpandingCell();
            JSONTreeNode node = cell != null ? (JSONTreeNode)cell.Data : (JSONTreeNode)_flattenedData[_expandingRowIndex];
            int rowIndex = _expandingRowIndex;
            int numChildren = 0;
            if (_isExpanding)
            {
                // A null list means nothing new was fetched, because the children were already
                // loaded.
                if (children == null)
                {
                    numChildren = GetNumberOfAvailableRowsForNode(node);
                }
                else
                {
                    // Fetched children are attached to the node before the rows are rebuilt.
                    node.AddChildren(children);
                    numChildren = children.Count;
                }
            } else
            {
                // On collapse this counts the rows that are about to disappear.
                numChildren = GetNumberOfAvailableRowsForNode(node);
            }
            LoadGrid();
            // A visible cell animates by the number of rows added or removed. Otherwise the whole
            // grid refreshes.
            if (cell != null)
            {
                cell.ReadyToAnimate(numChildren);
            }
            else
            {
                _grid.UpdateData(true);
            }
        }
        private void JsonChildLoadError()
        {
            // Animates by zero rows so the cell leaves its pending expansion state without adding
            // any.
            JsonAdvancedSelectorTreeCell cell = GetExpandingCell();
            if (cell != null)
            {
                cell.ReadyToAnimate(0);
            }
        }
        private JsonAdvancedSelectorTreeCell GetExpandingCell()
        {
            // Looks in the fixed-left section at the saved row and column. The result is null when
            // that row isn't realized.
            return (JsonAdvancedSelectorTreeCell)_grid.CellAtPath(new CPCellPath(_expandingRowIndex, 0, _expandingColIndex, CPGridViewFixedColumnDirection.Left));
        }
        public void RowExpansionChanged(bool expand, int colIndex, int rowIndex)
        {
            // State is saved first because JsonChildrenLoaded, whether called below or later after
            // a fetch, depends on it.
            _isExpanding = expand;
            _expandingRowIndex = rowIndex;
            _expandingColIndex = colIndex;
            JsonAdvancedSelectorTreeCell cell = GetExpandingCell();
            // Nothing happens, and the expansion flag is not stored, when the cell isn't found.
            if(cell != null)
            {
                JSONTreeNode node = (JSONTreeNode)cell.Data;
                node.UserInfo = expand;
                if (expand)
                {
                    // When every child is already loaded, no fetch is needed and the rows are
                    // rebuilt at once.
                    if (node.ChildCount == node.LoadedChildCount)
                    {
                        JsonChildrenLoaded(null);
                    } else
                    {
                        // Hands the node's path string to the outside loader, which is expected to
                        // answer through JsonChildrenLoaded.
                        _expandNodeBlock.Invoke(node.Path.JSONPath);
                    }
                } else
                {
                    JsonChildrenLoaded(null);
                }
            }
        }
        /// <summary>
        /// Counts each loaded child plus, recursively, the rows under expanded children. For
        /// example, three loaded children where the second is expanded with two loaded, collapsed
        /// children gives 3 + 2 = 5.
        /// </summary>
        private int GetNumberOfAvailableRowsForNode(JSONTreeNode node)
        {
            int numChildren = 0;
            for (int i = 0; i < node.LoadedChildCount; i++)
            {
                numChildren++;
                JSONTreeNode child = node.Child(i);
                if (child.UserInfo != null && (bool)child.UserInfo)
                {
                    numChildren += GetNumberOfAvailableRowsForNode(child);
                }
            }
            return numChildren;
        }
        public void CellClicked(string value, CPCellPath cellPath, bool canDrillDown)
        {
            //do nothing
        }
        public void ColumnSortingChanged(string change, int index)
        {
            //do nothing
        }
        public void SelectorCellClicked(bool isFilter, JSONTreeNode node, bool isSelected, bool convertToDate, bool convertToNumber)
        {
            // The clone is taken before any change, so the modelChanged block receives the state
            // as it was before this click.
            JSONEditorModel oldModel = _model.Clone();
            if (isFilter)
            {
                if (isSelected)
                {
                    _model.SetIncludeRowFilterKeepingIterationDepth(node.Path);
                } else
                {
                    // Removing a filter works by depth, not by exact path, so it clears whatever
                    // row filter sits at this node's depth.
                    _model.RemoveRowFilterAtDepth(node.Path.Depth);
                }
            } else
            {
                JSONPathExpression path = node.IsContainer ? node.Path.PathByAddingSegmentWithProp() : node.Path;
                if (isSelected)
                {
                    _model.AddColumn(path);
                } else
                {
                    _model.RemoveColumn(path);
                }
                // The conversion is applied after AddColumn, so GetColumnIndex finds the column
                // that was just added.
                if (convertToNumber)
                {
                    int column = _model.GetColumnIndex(path);
                    _model.SetColumnTypeToNumber(column);
                } else if(convertToDate)
                {
                    // Dictionary nodes use the guesses made from their key, and other nodes use
                    // the guesses made from their value.
                    string format = node.IsDictionary ? node.GuessedDateTimeFormatForKey : node.GuessedDateTimeFormatForValue;
                    int column = _model.GetColumnIndex(path);
                    DashboardDataType type = node.IsDictionary ? node.GuessedDateTimeDataTypeForKey : node.GuessedDateTimeDataTypeForValue;
                    // The guessed type picks the format setter. Any type other than Date, DateTime
                    // or Time leaves the column format unchanged.
                    if (type == DashboardDataType.Date)
                    {
                        _model.SetColumnDateFormat(column, format);
                    } else if (type == DashboardDataType.DateTime)
                    {
                        _model.SetColumnDateTimeFormat(column, format);
                    } else if (type == DashboardDataType.Time)
                    {
                        _model.SetColumnTimeFormat(column, format);
                    }
                }
            }
            _modelChanged.Invoke(oldModel);
        }
        /// <summary>
        /// The model is always replaced, but the rows are rebuilt only when a tree is given.
        /// Visible cells are refreshed either way so they re-read the model.
        /// </summary>
        public void JsonModelUpdated(JSONEditorModel model, JSONTree tree)
        {
            _model = model;
            if(tree != null)
            {
                _rootNode = tree.Root;
                JsonRootNodeLoaded();
            }
            _grid.RefreshVisibleCells(false);
        }
        public void JsonPreviewDataLoaded(WidgetWrapper widgetWrapper)
        {
            //do nothing
        }
        public void JsonPreviewDataUpdating()
        {
            //do nothing
        }
        /// <summary>
        /// Selection cells call this on every DataSet.
        /// </summary>
        public JSONEditorModel GetJsonModel()
        {
            return _model;
        }
    }
}
