/*
 * Previews the result of a JSON selection. It shows a grid of the resulting rows, a horizontally
 * scrolling strip of the row filters applied at each iteration depth, and a button that invokes
 * the done block. As a JsonModelUpdateDelegate, it stores the model in JsonModelUpdated and shows
 * progress in JsonPreviewDataUpdating. JsonPreviewDataLoaded hides progress, decides whether rows
 * exist, rebuilds the filter strip from the stored model and relayouts. SizeChanged picks between
 * the grid layout and the empty-state view from _hasData. Removing a chip changes the shared model
 * in place and passes a clone of the prior model to the model-changed block.
 */
using Infragistics.ReportPlus.DataLayer.Providers.JSON.CfgEditor;
using Math = System.Math;

namespace Infragistics
{

	public class JsonAdvancedSelectorPreviewView : CPViewBase, JsonModelUpdateDelegate
    {
        public JsonAdvancedSelectorPreviewView(string contextId, string labelText, ObjectBlock modelChangedBlock, ExecutionBlock doneBlock):base(contextId)
        {

            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            _modelChangedBlock = modelChangedBlock;

            _emptyState = new JsonAdvancedSelectorEmptyStateView(ContextId);
            AddSubview(_emptyState);

            _tabLabel = new CPLabel(ContextId);
            _tabLabel.SetText(labelText);
            _tabLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            
            AddSubview(_tabLabel);

            _filterCells = new CPList();
            _spacerCells = new CPList();

            _filtersLabel = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Outline);
            _filtersLabel.Disable();
            _filtersLabel.IgnoreDisabledOpacity = true;
            _filtersLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Filters) + ":");
            _filtersLabel.SetIcon(EMIcons.Icons().GetFilterOutlineIcon());
            AddSubview(_filtersLabel);

            _filtersScrollView = new CPScrollView(ContextId);
            _filtersScrollView.AlwaysBounceVertical = false;

            AddSubview(_filtersScrollView);

            _containerView = new CPViewBase(ContextId);
            _filtersScrollView.AddSubview(_containerView);

            _gridViz = new GridVisualization(ContextId, false);
            AddSubview(_gridViz);

            _buttonArea = new CPButtonAreaView(ContextId);
            AddSubview(_buttonArea);

            // Finishing goes straight to the caller's done block; SizeChanged enables the button
            // only while rows exist.
            _createButton = _buttonArea.AddCenterButton(null, "", (x, y)=>
            {
                doneBlock.Invoke();
            }, CPIconButtonStyle.WarningBackground);

            _createButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreateTable));

        }

        /// <summary>
        /// Toggling tab mode relayouts at once, because the tab label changes where the filter row
        /// and grid start.
        /// </summary>
        public void IsTabbedView(bool isTabbledView) {
            _isTabbedView = isTabbledView;
            TriggerSizeChanged();
        }

        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);

            // Called with the current width before any theme padding below is read.
            CurrentTheme.ResolvePaddingForModal(w);

            // Small areas use Padding10 around the grid, others Padding20.
            var outerMargin = CurrentTheme.IsSmallArea(w) ? CurrentTheme.Padding10 : CurrentTheme.Padding20;

            ///buttonArea
            double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);

            // With rows, the grid is shown with an optional tab label and filter row above it;
            // without rows, only the empty state and button area are laid out.
            if (_hasData)
            {
                _createButton.Enable();
                _emptyState.IsHidden = true;
                _tabLabel.IsHidden = !_isTabbedView;
                _gridViz.IsHidden = false;

                double verticalMargin = CurrentTheme.Padding5;
                double verticalPadding = CurrentTheme.Padding10;

                double y = verticalPadding;

                if (_isTabbedView)
                {
                    _tabLabel.CalculateSizeToFit();
                
                    double tx = CurrentTheme.Padding20;
                    double th = _tabLabel.GetCalculatedHeight();
                    MeasureView(_tabLabel, tx, y, w, th, CurrentTheme.RestOpacity);
                
                    y += verticalPadding + th;
                }

                if (_hasFilters)
                {
                    _filtersLabel.IsHidden = false;
                    _filtersScrollView.IsHidden = false;

                    _filtersLabel.CalculateSizeToFit();

                    double lw = _filtersLabel.GetCalculatedWidth();
                    double lh = _filtersLabel.GetCalculatedHeight();
                    
                    double rowHeight = CurrentTheme.SmallHitSize;
                    
                    // The filters label sits at Padding10 from the left and is vertically centred
                    // in a row of SmallHitSize height.
                    MeasureView(_filtersLabel, verticalPadding, y + (rowHeight - lh) / 2, lw, lh, 1);

                    double xOffset = verticalPadding + lw;

                    // The scroll view takes the rest of the row, leaving Padding20 on the right.
                    var scrollW = w - xOffset - CurrentTheme.Padding20;

                    MeasureView(_filtersScrollView, xOffset, y, scrollW, rowHeight, 1);
                
                    // The grid starts below the filter row plus Padding5 above and below it.
                    y += (verticalMargin * 2) + rowHeight;

                    // Chips and spacers are placed left to right in the container with a Padding10
                    // gap before each. For example, widths 80 and 20 with a padding of 10 put them
                    // at x 10 and 100 and end fullW at 130.
                    double fullW = CurrentTheme.Padding10;

                    for (var i = 0; i < _combinedCells.Count; i++)
                    {
                        var cell = (CPGridViewCellBase)_combinedCells[i];
                        
                        cell.CalculateSizeToFit();
                        
                        double cw = cell.GetCalculatedWidth();
                        
                        _containerView.MeasureView(cell, fullW, 0, cw, rowHeight, 1);
                        
                        fullW += cw + CurrentTheme.Padding10;
                    }

                    // The content is at least as wide as the viewport, so a short strip still
                    // fills it.
                    _filtersScrollView.SetContentSize(Math.Max(fullW, scrollW), rowHeight);
                }
                else
                {
                    _filtersLabel.IsHidden = true;
                    _filtersScrollView.IsHidden = true;

                    // Without filters or a tab label, the grid moves up to the outer margin
                    // instead of Padding10.
                    if (!_isTabbedView)
                    {
                        y = outerMargin;
                    }
                }
                
                // The grid fills the height left between y and the button area, minus the bottom
                // margin.
                MeasureView(_gridViz, outerMargin, y, w - (outerMargin * 2), h - buttonAreaHeight - outerMargin - y, 1);
            }
            else
            {
                _createButton.Disable();
                _gridViz.IsHidden = true;
                _filtersScrollView.IsHidden = true;
                _filtersLabel.IsHidden = true;
                _emptyState.IsHidden = false;
                _tabLabel.IsHidden = true;
                
                // The empty state fills everything above the button area.
                MeasureView(_emptyState, 0, 0, w, h - buttonAreaHeight, 1);
            }
            // The button area is pinned to the bottom in both layouts.
            MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight, 1);
        }

        public void JsonPreviewDataUpdating()
        {
            // Progress goes over whichever of the grid or empty state is currently visible.
            if (_hasData)
            {
                ProgressHelper.ShowProgress(_gridViz);
            }
            else
            {
                ProgressHelper.ShowProgress(_emptyState);
            }
        }

        public void JsonModelUpdated(JSONEditorModel model, JSONTree tree) {
            _jsonModel = model;
        }

        public void JsonPreviewDataLoaded(WidgetWrapper widgetWrapper)
        {
            _hasFilters = true;

            // _hasData still holds the previous state here, so progress is hidden on the same view
            // that showed it.
            if (_hasData)
            {
                ProgressHelper.HideProgress(_gridViz, false);
            }
            else
            {
                ProgressHelper.HideProgress(_emptyState, false);
            }

            // Rows count only when the wrapper and its Data are present and the table has at least
            // one row; otherwise the empty state shows.
            _hasData = false;

            if (widgetWrapper != null)
            {
                if (widgetWrapper.Data != null)
                {
                    _hasData = (widgetWrapper.Data.Table.RowCount > 0);
                }
                // The grid gets the wrapper even when it has no rows, so it is current if rows
                // appear later.
                _gridViz.SetWidget(widgetWrapper);
            }

            GenerateFilterCells();
            TriggerSizeChanged();
        }

        /// <summary>
        /// Rebuilds the filter strip from _jsonModel, so JsonModelUpdated must have supplied a
        /// model first. Chip cells are reused by position, surplus chips are removed, and every
        /// spacer is recreated. _filterCells, _spacerCells and _combinedCells are refilled in
        /// display order.
        /// </summary>
        void GenerateFilterCells()
        {
            CPList filters = new CPList();
            _combinedCells = new CPList();

            _hasFilters = false;

            // Depths run from 1 to IterationDepth + 1, so an IterationDepth of 2 checks depths 1,
            // 2 and 3; each non-null include filter becomes one chip titled by its ToString.
            if (_jsonModel.IterationDepth >= 0)
            {
                for (int i = 1; i <= _jsonModel.IterationDepth + 1; i++)
                {
                    object includeRowFilters = _jsonModel.GetIncludeRowFilter(i);
                    
                    if (includeRowFilters != null) {
                        
                        _hasFilters = true;
                        
                        JsonAdvancedFilter filter = new JsonAdvancedFilter(includeRowFilters.ToString(), i);
                        filters.Add(filter);
                    }
                }
            }

            var reuseableCells = new CPList();
            
            // Existing chips are kept by index while a new filter exists for that index; the rest
            // leave the container.
            if (_filterCells.Count > 0) {

                for (int i = 0; i < _filterCells.Count; i++)
                {
                    var cell = (CPViewBase)_filterCells[i];

                    if (i < filters.Count)
                    {
                        reuseableCells.Add(cell);
                    }
                    else
                    {
                        _containerView.RemoveSubview(cell);
                    }
                }

                _filterCells.Clear();

            }

            // Spacers are never reused, because their text depends on the gaps between the new
            // filter depths.
            for (int i = 0; i < _spacerCells.Count; i++)
            {
                var spacer = (CPViewBase)_spacerCells[i];
                
                _containerView.RemoveSubview(spacer);
            }

            _spacerCells.Clear();

            var count = reuseableCells.Count;
            
            for (int i = 0; i < filters.Count; i++) {
                JsonAdvancedFilter filter = (JsonAdvancedFilter)filters[i];
                
                string spacerString = "";
                
                // Between consecutive filters the spacer is "/" plus " ... /" per skipped depth,
                // so depths 1 and 3 give "/ ... /". Before the first filter there is one " ... /"
                // per depth above 1, so a first filter at depth 3 gets " ... / ... /".
                if (i > 0)
                {
                    JsonAdvancedFilter previousFilter = (JsonAdvancedFilter)filters[i - 1];
                    
                    spacerString = "/";
                    
                    for (int j = previousFilter.Depth + 1; j < filter.Depth; j++)
                    {
                        spacerString += " ... /";
                    }
                }
                else
                {
                    for (int j = 1; j < filter.Depth; j++)
                    {
                        spacerString += " ... /";
                    }
                }

                // Only a first filter at depth 1 yields an empty string, and then no spacer is
                // added.
                if (!spacerString.Equals(""))
                {
                    var spacerCell = new JsonAdvancedSelectorPreviewFilterSpacerCell(ContextId);
                    spacerCell.Text = spacerString;
                    
                    _containerView.AddSubview(spacerCell);
                    _spacerCells.Add(spacerCell);
                    
                    _combinedCells.Add(spacerCell);
                }

                JsonAdvancedSelectorPreviewFilterCell cell = null;
                
                // A reused chip keeps the removal callback it was built with. That callback reads
                // the _jsonModel field when invoked, so it acts on the current model.
                if (i < count)
                {
                    cell = (JsonAdvancedSelectorPreviewFilterCell)reuseableCells[i];
                } else {
                    cell = new JsonAdvancedSelectorPreviewFilterCell(ContextId, depth =>
                    {

                        // The model is cloned before the filter is removed, so the block receives
                        // the state as it was before the change.
                        var oldModel = _jsonModel.Clone();
                        
                        _jsonModel.RemoveRowFilterAtDepth(depth);
                        _modelChangedBlock.Invoke(oldModel);

                    });
                    
                    _containerView.AddSubview(cell);
                }

                cell.Data = filters[i];
                
                
                _filterCells.Add(cell);
                // _combinedCells interleaves spacers and chips in display order; SizeChanged lays
                // them out from it.
                _combinedCells.Add(cell);
            }
        }

        CPList _combinedCells;
        
        /// <summary>
        /// Child loading is ignored; this view only reacts to model and preview data updates.
        /// </summary>
        public void JsonChildrenLoaded(CPList children) { }

		JsonAdvancedSelectorEmptyStateView _emptyState;

		CPButtonAreaView _buttonArea;
		CPIconLabelButton _createButton;

        GridVisualization _gridViz;

        CPIconLabelButton _filtersLabel;

        CPScrollView _filtersScrollView;
        CPViewBase _containerView;

        CPList _filterCells;
        CPList _spacerCells;

        JSONEditorModel _jsonModel;

        ObjectBlock _modelChangedBlock;
        CPLabel _tabLabel;
        bool _hasFilters;
        bool _hasData;
        bool _isTabbedView;

    }


}
