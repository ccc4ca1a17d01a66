using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Controls.Layouts.Primitives;
using Infragistics.Reveal.Windows.Tiles;
using Infragistics.Reveal.Windows.Selection;


// Implementation of tile manager class

namespace Infragistics.Reveal.Windows.Internal
{
    /// <summary>
    /// Implementation class for tile layout manager which calculates
    /// the layout of tiles for the tile control.
    /// </summary>
    public partial class TileManager : ILayoutContainer
    {
        #region Methods

        // ILayoutContainer implementation calculates auto generated elements..
        #region Normal Mode Layout methods

        private void GenerateNormalElements(TilesPanelBase.GenerationCache genCache)
        {
            
            // Variable and explicit orders use their own generators and never reach the
            // fixed-order path below.
            switch (_tileLayoutOrder)
            {
                case TileLayoutOrder.VerticalVariable:
                    GenerateNormalVariableElements(genCache, false);
                    return;
                case TileLayoutOrder.HorizontalVariable:
                    GenerateNormalVariableElements(genCache, true);
                    return;
                case TileLayoutOrder.UseExplicitRowColumnOnTile:
                    GenerateNormalExplicitElements(genCache);
                    return;
            }

            
            Orientation layoutOrder = _tileLayoutOrder == TileLayoutOrder.Horizontal 
                ? Orientation.Horizontal : Orientation.Vertical;
            
            // The previous items-per-row/column value is saved before the measure below may
            // replace it.
            _lastNormalModeItemsPerRowColumn = _normalModeItemsPerRowColumn;

            GridBagLayoutManager g = GridBagLayoutNormal;

            g.InterItemSpacingHorizontal = _panel.GetInterTileSpacing(false, TileState.Normal);
            g.InterItemSpacingVertical = _panel.GetInterTileSpacing(true, TileState.Normal);
            GridBagLayoutItemDimensionsCollection gridInfo = null;

            

            bool showAllTiles = _panel.GetShowAllTiles();
            // Turning ShowAllTiles on resets both scroll values to 0, because every tile is laid
            // out from the first one.
            if (showAllTiles != _lastShowAllTiles)
            {
                _lastShowAllTiles = showAllTiles;

                if (showAllTiles)
                {
                    _scrollPosition = _scrollLogicalOffset = 0;
                }
            }

            if (showAllTiles)
            {
                g.ShrinkToFitHeight = g.ShrinkToFitWidth = true;
            }
            else
            {
                // A null value leaves the shrink-to-fit decision to the layout manager, while true
                // forces it when all tiles are shown.
                g.ShrinkToFitHeight = g.ShrinkToFitWidth = null;
            }

            g.HorizontalContentAlignment = _panel.GetHorizontalTileAreaAlignment();
            g.VerticalContentAlignment = _panel.GetVerticalTileAreaAlignment();

            g.ExpandToFitWidth = g.HorizontalContentAlignment == HorizontalAlignment.Stretch;
            g.ExpandToFitHeight = g.VerticalContentAlignment == VerticalAlignment.Stretch;

            g.LayoutMode = GridBagLayoutManager.GridBagLayoutMode.Standard;


            GridBagLayoutItemDimensionsCollection gridLayoutMeasure = CalculateAutoLayoutHelper(
                g,
                genCache,
                // note: we use the custom class to do a lazy allocation of the layout items only when
                // needed during auto generation based on the item being DO or non DO,
                // in order to avoid unnecessary allocation and garbage collection
                new LayoutItemGeneratorEnumerator(this, genCache, false, _scrollPosition, layoutOrder, ScrollDirection.Increment),
                showAllTiles,                               // used when _tileLayoutOrder is HorizontalFixed or VerticalFixed
                _panel.TileAreaSize,                        // also used when _tileLayoutOrder is HorizontalFixed or VerticalFixed
                _panel.GetMinRows(),                        // layout manager will handle any defaults
                _panel.GetMinColumns(),                     // //
                _panel.GetMaxRows(),                        // //
                _panel.GetMaxColumns(),
                layoutOrder                                 // set the layout order based on our flag
                );

            if (layoutOrder == Orientation.Vertical)
            {
                // Dimension arrays hold one more entry than there are tracks, because each entry
                // is a boundary. For example, 4 ColumnDims entries mean 3 columns.
                _normalModeRowColumnsInViewActual = gridLayoutMeasure.ColumnDims.Length - 1;
                _normalModeItemsPerRowColumnActual = gridLayoutMeasure.RowDims.Length - 1;
            }
            else
            {
                _normalModeRowColumnsInViewActual = gridLayoutMeasure.RowDims.Length - 1;
                _normalModeItemsPerRowColumnActual = gridLayoutMeasure.ColumnDims.Length - 1;
            }

            if (gridInfo == null)
            {
                gridInfo = gridLayoutMeasure;
            }

            int totalColumns = gridInfo.ColumnDims.Length;
            int totalRows = gridInfo.RowDims.Length;

            _totalColumnsDisplayed = totalColumns - 1;
            _totalRowsDisplayed = totalRows - 1;

            int itemsPerRowCol, rowColInView;

            if (layoutOrder == Orientation.Vertical)
            {
                itemsPerRowCol = _totalRowsDisplayed;       // subtract 1 to account for boundary dimension;
                rowColInView = _totalColumnsDisplayed;

                // TFS 128671 - it is possible we may generate an extra column due to items being larger 
                // than the total available space..
                if ( ! g.ExpandToFitWidth && rowColInView > 1)
                {
                    // The last ColumnDims entry is the running total width. If it exceeds the tile
                    // area, the last column is only partly in view, so it is not counted. This
                    // only applies with more than one column and without stretch.
                    if (gridInfo.ColumnDims[totalColumns - 1] > _panel.TileAreaSize.Width)
                    {
                        rowColInView--;
                    }
                }
            }
            else
            {
                itemsPerRowCol = _totalColumnsDisplayed;    // subtract 1 to account for boundary dimension;
                rowColInView = _totalRowsDisplayed;

                // TFS 128671 - a variation of the above check..
                if (!g.ExpandToFitHeight && rowColInView > 1)
                {
                    // Same check as the vertical case, but against the total height of the rows.
                    if (gridInfo.RowDims[totalRows - 1] > _panel.TileAreaSize.Height)
                    {
                        rowColInView--;
                    }
                }
            }

            // Re-adopt the measured counts only when the view is at the top, the last scrollable
            // item was not generated, or a stored count is below 1. Otherwise keep the current
            // counts so a partial scroll does not shift them, and only pull the in-view count back
            // to one less than the new measure.
            if (_scrollLogicalOffset == 0 || ! _wasLastScrollableItemGened || 
                _normalModeRowColumnsInView < 1 || _normalModeItemsPerRowColumn < 1)
            {
                _normalModeItemsPerRowColumn = itemsPerRowCol;
                _normalModeRowColumnsInView = rowColInView;

                // TFS 131532 - _lastNormalModeItemsPerRowColumn may become 0 after some operations
                // when this runs on the OnMaximize processing.
                if (_lastNormalModeItemsPerRowColumn < 1)
                {
                    _lastNormalModeItemsPerRowColumn = _normalModeItemsPerRowColumn;
                }
            }
            else if (rowColInView > _normalModeRowColumnsInView)
            {
                // The measured count includes a trailing row or column that is only partly in
                // view, so one less is kept. For example, a measure of 4 columns stores 3.
                _normalModeRowColumnsInView = rowColInView - 1;
            }
        }

        private void GenerateNormalExplicitElements(TilesPanelBase.GenerationCache genCache)
        {
            // Only the two synchronize behaviors group tiles into sections that share widths or
            // heights. All other behaviors place tiles directly in one uniform grid.
            bool usesSynchronizingMode = false;
            ExplicitLayoutTileSizeBehavior explicitRowColBehavior = this._explicitTileSizeBehavior;
            switch (explicitRowColBehavior)
            {
                // We can't use a single grid bag layout for these and will have to build multiple
                // layout managers so we can use the flags to ensure we maintain the right widths
                case ExplicitLayoutTileSizeBehavior.SynchronizeTileWidthsAcrossRows:
                case ExplicitLayoutTileSizeBehavior.SynchronizeTileHeightsAcrossColumns:
                    usesSynchronizingMode = true;
                    break;
            }

            double interTileHoriz = _panel.GetInterTileSpacing(false, TileState.Normal); // horizontal = false
            double interTileVert = _panel.GetInterTileSpacing(true, TileState.Normal); // vertical = true

            GridBagLayoutManager g;

            if (usesSynchronizingMode)
            {
                g = GridBagLayoutNormalModeOverall;

            }
            else
            {
                g = GridBagLayoutNormal;
            }

            g.InterItemSpacingHorizontal = interTileHoriz;
            g.InterItemSpacingVertical = interTileVert;
            g.HorizontalContentAlignment = _panel.GetHorizontalTileAreaAlignment();
            g.VerticalContentAlignment = _panel.GetVerticalTileAreaAlignment();
            g.ExpandToFitWidth = g.HorizontalContentAlignment == HorizontalAlignment.Stretch;
            g.ExpandToFitHeight = g.VerticalContentAlignment == VerticalAlignment.Stretch;

            g.LayoutMode = GridBagLayoutManager.GridBagLayoutMode.Uniform;

            LayoutItemsCollection items = g.LayoutItems;

            IList dataList = this.Items;
            int cItems = dataList.Count;
            List<IGridBagConstraint> sortedItemsList = null;
            List<ExplicitRowColumnLayoutItem> bagLayoutsToReuse = null;
                 
            if (usesSynchronizingMode)
            {
                sortedItemsList = new List<IGridBagConstraint>(cItems);
                bagLayoutsToReuse = new List<ExplicitRowColumnLayoutItem>();

                // if it uses the additional indirection layer then we can re-use the layouts which were
                // auto generated into a new container
                if (genCache._previousGridBagLayoutNormalModeOverall != null)
                {
                    LayoutItemsCollection previousItemLayouts = genCache._previousGridBagLayoutNormalModeOverall.LayoutItems;

                    for (int i = 0; i < previousItemLayouts.Count; i++)
                    {
                        ExplicitRowColumnLayoutItem layout = previousItemLayouts[i] as ExplicitRowColumnLayoutItem;
                        if (layout != null)
                        {
                            bagLayoutsToReuse.Add(layout);
                        }
                    }
                }

            }

            // The layout item list is cleared only after the previous containers have been
            // collected, because the reusable containers can come from this same list.
            items.Clear();

            for (int i = 0; i < cItems; i++)
            {
                DependencyObject ci = genCache.GenerateElement(i);
                UIElement uie = ci as UIElement;

                if (ci != null)
                {
                    // Tiles whose element is collapsed are skipped. They take no slot and do not
                    // count toward the displayed totals.
                    if (uie == null || uie.Visibility != Visibility.Collapsed)
                    {
                        object item = this.GetItem(i, false);
                        Dock layoutDockSide = Dock.Right;

                        // build the initial layout item, this is sufficient for figuring out layouts to reuse later
                        LayoutItem item2 = this.InitializeLayoutItem(ci, item, layoutDockSide);
                        this.AddItemToBeArranged(item2);
                        this._itemsInView.Add(item2.ItemInfo);
                        this.UpdateGenCacheOnItemAdded(genCache, item2);

                        // when we use the intermediate container then we add the raw
                        // layout to the collection used to build the intermediate container
                        if (usesSynchronizingMode)
                        {
                            sortedItemsList.Add(item2);
                        }
                        else
                        {
                            items.Add(item2, item2);
                        }

                        IGridBagConstraint cst = item2;
                        // The displayed totals only grow here and are never reset in this method,
                        // so they hold the largest row+span and column+span seen. For example, a
                        // tile at Column 2 with ColumnSpan 2 makes the total at least 4.
                        _totalColumnsDisplayed = Math.Max(cst.Column + cst.ColumnSpan, _totalColumnsDisplayed);
                        _totalRowsDisplayed = Math.Max(cst.Row + cst.RowSpan, _totalRowsDisplayed);

                    }
                }
            }

            // all remaining items just use the raw layout as-is since we only need the sorting process to work
            // when building the intermediate container
            if (!usesSynchronizingMode || sortedItemsList.Count == 0)
            {
                return;
            }

            // sort the items in order by Row, Column value
            if (sortedItemsList.Count > 1)
            {
                // Sections are built in one pass, and this relies on the items being sorted by the
                // synchronized axis first.
                sortedItemsList.Sort(new ExplicitLayoutItemComparer(_explicitTileSizeBehavior));
            }

            List<ExplicitRowColumnSection> sections = new List<ExplicitRowColumnSection>();

            // iterate the sorted items and create the intermediate containers which will
            // allow us to key off of the DO value to figure out when to use common row heights / col widths
            int currentItemToMakePlaceFor = 0;
            // -1 means no section exists yet, so the first item always starts a new one.
            int maxEndSectionRowCol = -1;

            foreach (IGridBagConstraint currentItem in sortedItemsList)
            {
                int startRowCol, rowColSpan;
                
                // figure out the Row/Span or Column/Span based on the required mode
                if (_explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileHeightsAcrossColumns)
                {
                    startRowCol = currentItem.Row;
                    rowColSpan = currentItem.RowSpan;
                }
                else
                {
                    startRowCol = currentItem.Column;
                    rowColSpan = currentItem.ColumnSpan;
                }

                // The end is inclusive. For example, Column 3 with ColumnSpan 2 ends at 4.
                int endRowCol = startRowCol + rowColSpan - 1;

                ExplicitRowColumnSection newOrWorkOnSection = null;

                // An item can overlap an existing section only if it starts at or before the
                // furthest end seen so far. Otherwise the section search is skipped.
                if (startRowCol <= maxEndSectionRowCol)
                {
                    //searching through the available sections in reverse order is likely to yield the
                    //best overall performance, since worksheets are typically organized in multiple sections
                    //and are typically sorted in a way that all items will be starting on the first spot in a grid
                    for (int i = currentItemToMakePlaceFor - 1; i >= 0; i--)
                    {
                        
                        ExplicitRowColumnSection section = sections[i];

                        //same with this check, intersects will just fail and move on to the next section
                        //in the vast majority of times
                        if (section.Intersects(startRowCol, endRowCol))
                        {
                            //found a matching section
                            newOrWorkOnSection = section;
                            newOrWorkOnSection.Add(currentItem, startRowCol, endRowCol);
                            break;
                        }

                       
                    }
                }
                
                if (newOrWorkOnSection == null)
                {
                    newOrWorkOnSection = new ExplicitRowColumnSection();
                    newOrWorkOnSection._endRowCol = endRowCol;
                    newOrWorkOnSection._startRowCol = startRowCol;
                    newOrWorkOnSection._span = rowColSpan;
                    newOrWorkOnSection._items.Add(currentItem);
                    sections.Add(newOrWorkOnSection);
                    currentItemToMakePlaceFor++;
                }

                // The furthest end is tracked after every item, whether it joined a section or
                // started one, so later overlap checks see the full extent.
                maxEndSectionRowCol = Math.Max(maxEndSectionRowCol, endRowCol);
            }

            // we can now take this list and generate required intermediate container layouts which have
            // the common Row/Column sizes, then they will be in the actual layout
            // for the overall layout manager

            int bagLayoutsAvailableToReuse = bagLayoutsToReuse.Count;

            foreach (ExplicitRowColumnSection section in sections)
            {
                ExplicitRowColumnLayoutItem bagLayoutToReuse = null;

                // we have to iterate all the remaining intermediate containers we had from before
                // and try to find one that had the same logical Row/Column/Row Span/Column Span
                // so we avoid needlessly recreating one and breaking our objects. This mostly has use
                // when detecting whether new items were added or arbitrary locations, if tiles 
                // otherwise would be identical, they can use exactly the same bag layout.

                for (int i = 0; i < bagLayoutsAvailableToReuse; i++)
                {
                    
                    // A reused container is removed from the pool, so no two sections ever share
                    // one.
                    if (bagLayoutsToReuse[i].isEquivalent(section)) {
                        
                        bagLayoutToReuse = bagLayoutsToReuse[i];
                        bagLayoutsToReuse.RemoveAt(i);
                        bagLayoutsAvailableToReuse--;
                        break;
                    }
                }

                // if we didnt find one to reuse, create one
                if (bagLayoutToReuse == null)
                {
                    bagLayoutToReuse = new ExplicitRowColumnLayoutItem(this, section);
                }
                else
                {
                    // otherwise we need to invalidate the layout because the next operation will call 
                    // CalculateMinMaxPreferred method on the layout item, and
                    // we need to make sure. it wont early exit due to using cached measure results.
                    bagLayoutToReuse.GridBagManager.InvalidateLayout();
                }

                // update the managers anchoring preferences
                GridBagLayoutManager sectionLayoutManager = bagLayoutToReuse.GridBagManager;
                sectionLayoutManager.InterItemSpacingHorizontal = interTileHoriz;
                sectionLayoutManager.InterItemSpacingVertical = interTileVert;
                // Section managers copy the overall manager's spacing and alignment, so tiles
                // inside a section line up the same way as tiles in the overall grid.
                sectionLayoutManager.HorizontalContentAlignment = g.HorizontalContentAlignment;
                sectionLayoutManager.VerticalContentAlignment = g.VerticalContentAlignment;
                sectionLayoutManager.ExpandToFitWidth = g.HorizontalContentAlignment == HorizontalAlignment.Stretch;
                sectionLayoutManager.ExpandToFitHeight = g.VerticalContentAlignment == VerticalAlignment.Stretch;
                sectionLayoutManager.LayoutMode = GridBagLayoutManager.GridBagLayoutMode.Uniform;

                // we need to recalculate this so the manager has the correct min/max
                bagLayoutToReuse.CalculateminMaxPreffered();

                items.Add(bagLayoutToReuse, bagLayoutToReuse);

            }

        }

        private void GenerateNormalVariableElements(TilesPanelBase.GenerationCache genCache, bool createRows)
        {


            GridBagLayoutManager g = GridBagLayoutNormalModeOverall;


            g.HorizontalContentAlignment = _panel.GetHorizontalTileAreaAlignment();
            g.VerticalContentAlignment = _panel.GetVerticalTileAreaAlignment();

            g.ExpandToFitWidth = g.HorizontalContentAlignment == HorizontalAlignment.Stretch;
            g.ExpandToFitHeight = g.VerticalContentAlignment == VerticalAlignment.Stretch;

            // the total we need only measured through the panel
            g.LayoutMode = GridBagLayoutManager.GridBagLayoutMode.Standard;


            bool showAllTiles = _panel.GetShowAllTiles();
            if (showAllTiles)
            {
                // the overall TileLayout will calc all from min to max, so dont use the values here
                // as they may need to be different per calculated row/column item
                g.ShrinkToFitHeight = true;
                g.ShrinkToFitWidth = true;
            }
            else
            {
                g.ShrinkToFitHeight = false;
                g.ShrinkToFitWidth = false;

                // When scrolled and not showing all tiles, the code tries to map the logical
                // offset to an item scroll position, using the rows or columns built on the
                // previous pass.
                if (_scrollLogicalOffset > 0)
                {
                    LayoutItemsCollection previousContainers = genCache._previousGridBagLayoutNormalModeOverall != null ? genCache._previousGridBagLayoutNormalModeOverall.LayoutItems : null;
                    int currentCount = previousContainers != null ? previousContainers.Count : 0;

                    if (previousContainers != null && previousContainers.Count > 0)
                    {
                        TileRowColumnLayoutItem first = (TileRowColumnLayoutItem)previousContainers[0];
                        TileRowColumnLayoutItem last = (TileRowColumnLayoutItem)previousContainers[previousContainers.Count - 1];
                        LayoutItem firstchild = first.FirstChildLayoutItem;
                        // A first container with no child means the previous pass is not usable,
                        // so it is dropped.
                        if (firstchild == null)
                        {
                            genCache._previousGridBagLayoutNormalModeOverall = null;
                        }
                        else
                        {
                            // if they are within range, then we can just reuse the existing row/column
                            if (_scrollLogicalOffset >= first.ScrollOffset && _scrollLogicalOffset <= last.ScrollOffset)
                            {
                                // The previous containers have consecutive logical offsets, so the
                                // index is the offset minus the first container's offset. For
                                // example, offsets 5 to 9 with a target of 7 give index 2.
                                TileRowColumnLayoutItem results = (TileRowColumnLayoutItem)previousContainers[_scrollLogicalOffset - first.ScrollOffset];
                                _scrollPosition = results.GetFirstScrollPosition();
                            }
                            else // otherwise, we can attempt to find the passed in value by recalculating the position requested
                            {

                                int numUnits;

                                if (_scrollLogicalOffset < first.ScrollOffset)
                                {
                                    numUnits = first.ScrollOffset - _scrollLogicalOffset;
                                }
                                else
                                {
                                    numUnits = _scrollLogicalOffset - last.ScrollOffset;
                                }


                                // if the units to be skipped is non trivial, then just fall back to the
                                // previous logic. otherwise its worth trying to find the first position for the
                                // requested value
                                double estItemsToSkip = (numUnits) * _variableAvgItemsPerRowColumn;
                                // The search is tried only for a short jump: at most the average
                                // items per row/column times (previous container count + 1), or 20
                                // items, whichever is larger. For longer jumps the scroll values
                                // are left as they are.
                                if (estItemsToSkip <= Math.Max(_variableAvgItemsPerRowColumn * (previousContainers.Count + 1), 20))
                                {

                                    int scrollOffset, scrollOffsetStep;
                                    ScrollDirection scrollDirection;
                                    int scrollPosition;

                                    // if we need to shift backwards in the scroll logic, we have to start from the top and iterate downwards
                                    if (_scrollLogicalOffset < first.ScrollOffset)
                                    {
                                        scrollOffset = first.ScrollOffset;
                                        scrollOffsetStep = -1;
                                        scrollDirection = ScrollDirection.Decrement;
                                        scrollPosition = first.GetFirstScrollPosition();
                                    }
                                    else
                                    {
                                        scrollOffset = last.ScrollOffset;
                                        scrollOffsetStep = 1;
                                        scrollDirection = ScrollDirection.Increment;
                                        scrollPosition = last.GetLastScrollPosition();

                                    }


                                    int lastScrollPosition = scrollPosition;
                                    bool invokedOK = false;

                                    // The loop steps one logical row or column at a time. It stops
                                    // at the target offset, at offset 0, at position 0, or at the
                                    // end of the scrollable range.
                                    while (scrollOffset != _scrollLogicalOffset && scrollOffset > 0 && scrollPosition > 0 && scrollPosition < _sparseArray.ScrollCount)
                                    {

                                        scrollOffset += scrollOffsetStep;

                                        // three choices, add to the current, or move up
                                        scrollPosition += scrollOffsetStep;

                                        invokedOK = true;

                                        // double check that more items relative data exists, and their is room for at least one item based on the orientation
                                        GridBagLayoutItemDimensionsCollection tdim =
                                            g.CalculateAutoLayout(
                                            new TileRowColumnGeneratorEnumerator(this, genCache, createRows, scrollPosition, scrollOffset, scrollDirection),
                                            (createRows ? Orientation.Vertical : Orientation.Horizontal), false,
                                            _panel.TileAreaSize,
                                            1, 1, 1, 1);

                                        _wasLastScrollableItemGened = false;

                                        TileRowColumnLayoutItem current = null;
                                        // Only the last generated row or column is kept. Its last
                                        // position is where stepping backward continues.
                                        foreach (TileRowColumnLayoutItem v in tdim)
                                        {
                                            current = v;
                                        }

                                        // if we didnt manage to generate anything that means the container was empty,
                                        // so we are at the end of the set of possible values and thus should use
                                        // our current values
                                        if (current == null)
                                        {
                                            break;
                                        }

                                        // if we are in decrement mode, then we need to multiple last scroll position
                                        // so we can lower accordingly, otherwise the seek position would be too high
                                        if (scrollDirection == ScrollDirection.Decrement)
                                        {
                                            scrollPosition = current.LastScrollPositionGenerated;
                                        }

                                        // handle the extreme case where the position doesnt change based on tile size
                                        // adjuster and we need to manually move as well.
                                        if (scrollPosition == lastScrollPosition)
                                        {
                                            if (scrollDirection == ScrollDirection.Increment)
                                            {
                                                scrollPosition++;
                                            }
                                            else
                                            {
                                                scrollPosition--;
                                            }
                                        }

                                        lastScrollPosition = scrollPosition;
                                    }


                                    // If the loop never ran, the starting position and offset are
                                    // moved by one step in the scroll direction.
                                    if (!invokedOK)
                                    {
                                        scrollPosition += scrollOffsetStep;
                                        scrollOffset += scrollOffsetStep;
                                    }

                                    if (scrollPosition < 0)
                                    {
                                        scrollPosition = 0;
                                    }

                                    // The position is clamped to 0..ScrollCount-1. Position 0
                                    // always maps to logical offset 0.
                                    scrollPosition = Math.Min(scrollPosition, _sparseArray.ScrollCount - 1);

                                    if (scrollPosition == 0)
                                    {
                                        scrollOffset = 0;
                                    }

                                    _scrollPosition = scrollPosition;
                                    _scrollLogicalOffset = scrollOffset;
                                }

                            }
                        }
                    }
                }
            }



            // Generate the initial set of layout measures

            g.InterItemSpacingHorizontal = _panel.GetInterTileSpacing(false, TileState.Normal); // horizontal = false
            g.InterItemSpacingVertical = _panel.GetInterTileSpacing(true, TileState.Normal); // vertical = true

            // With createRows, each generated item is a whole row and the grid is capped to a
            // single column, and the reverse for columns.
            GridBagLayoutItemDimensionsCollection gridLayoutMeasure = CalculateAutoLayoutHelper(
                g,
                genCache,
                // note: we use the custom class to do a lazy allocation of the layout items only when
                // needed during auto generation based on the item being DO or non DO,
                // in order to avoid unnecessary allocation and garbage collection
                new TileRowColumnGeneratorEnumerator(this, genCache, createRows, _scrollPosition, _scrollLogicalOffset, ScrollDirection.Increment),   // enumeration of next possible items
                showAllTiles,                               // used when _tileLayoutOrder is HorizontalFixed or VerticalFixed
                _panel.TileAreaSize,                        // also used when _tileLayoutOrder is HorizontalFixed or VerticalFixed
                createRows ? _panel.GetMinRows() : 1,       // layout manager will handle any defaults
                createRows ? 1 : _panel.GetMinColumns(),    // //
                createRows ? _panel.GetMaxRows() : 1,       // //
                createRows ? 1 : _panel.GetMaxColumns(),    // note for this mode we must only do one row/col
                createRows ? Orientation.Horizontal : Orientation.Vertical      // // order row/col based on the pov
                );

            if (createRows)
            {
                _totalRowsDisplayed = gridLayoutMeasure.RowDims.Length - 1;
                if (_totalRowsDisplayed > 1)
                {
                    // if our total dimensions exceed the total, we need to take the N - 1 version so we dont overflow
                    double totalDim = gridLayoutMeasure.RowDims[_totalRowsDisplayed];
                    if (totalDim > _panel.TileAreaSize.Height)
                    {
                        _totalRowsDisplayed--;

                    }
                }
            }
            else
            {
                _totalColumnsDisplayed = gridLayoutMeasure.ColumnDims.Length - 1;
                if (_totalColumnsDisplayed > 1)
                {
                    // if our total dimensions exceed the total, we need to take the N - 1 version so we dont overflow
                    double totalDim = gridLayoutMeasure.ColumnDims[_totalColumnsDisplayed];
                    if (totalDim > _panel.TileAreaSize.Width)
                    {
                        _totalColumnsDisplayed--;

                    }
                }
            }

        }
        #endregion // Normal Mode Layout Methods

        #region Maximize Layout Methods
        /// <summary>
        /// This finds the grid bag that directly holds the layout item. For variable and
        /// synchronized explicit layouts, it also returns the row, column or section container in
        /// sectionContainer. It returns null if no manager holds the item.
        /// </summary>
        private GridBagLayoutManager GetContainingGridBagLayoutManager(ILayoutItem layoutItem, out ILayoutItem sectionContainer)
        {

            sectionContainer = null;
            GridBagLayoutManager result = null;

            if (_isInMaximizedMode)
            {
                // we only have one container used for all things during maximize mode..
                result = GridBagLayoutMaximizedModeOverall;
                // we need to check the inner collection to see if the passed in one is a layout item
                if (result != null && layoutItem is LayoutItem)
                {
                    // In maximized mode the inner containers are searched first, but
                    // sectionContainer is not set here.
                    foreach (TileAreaLayoutItem row in result.LayoutItems)
                    {
                        if (row != null && row.GridBagManager.LayoutItems.Contains(layoutItem))
                        {
                            return row.GridBagManager;
                        }
                    }
                }
                return result != null && result.LayoutItems.Contains(layoutItem) ? result : null;
            } 
            
            switch (_tileLayoutOrder)
            {
                // TFS 164037 - note: these cases have the same user experience
                // of all items sharing a particular width. 
                case TileLayoutOrder.Vertical:
                case TileLayoutOrder.Horizontal:
                default:
                    result = GridBagLayoutNormal;
                    break;
                

                // TFS 168153 - when using variable tile size along the auto generated axis
                // we have to special case this so we check the special containers and then fall
                // back to the grid bag managers afterwards
                case TileLayoutOrder.VerticalVariable:
                case TileLayoutOrder.HorizontalVariable:
                    result = GridBagLayoutNormalModeOverall;
                    // we need to check the inner collection to see if the passed in one is a layout item
                    if (result != null && layoutItem is LayoutItem)
                    {
                        foreach (TileRowColumnLayoutItem row in result.LayoutItems)
                        {
                            if (row != null && row.GridBagManager.LayoutItems.Contains(layoutItem))
                            {
                                sectionContainer = row;
                                return row.GridBagManager;
                            }
                        }
                    }
                    break;

                // TFS 166687 - in explicit mode when we use the synchronized behaviors its important for us to 
                // return the custom section layout container back to the caller, because when calculating the size
                // itself the behavior of the container is special and by returning the container box the caller can see which one
                // it is "in" and thus modify behavior accordingly.
                case TileLayoutOrder.UseExplicitRowColumnOnTile:
                    if (this._explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.IgnoreTileRowColumn)
                    {
                        // old behavior, would throw away the DO values, so we will just use the regular grid box
                        // as we were before
                        result = GridBagLayoutNormal;
                    }
                    else
                    {
                        result = GridBagLayoutNormalModeOverall;

                        // we need to check the inner collection to see if the passed in one is a layout item
                        if (result != null && layoutItem is LayoutItem)
                        {
                            foreach (ExplicitRowColumnLayoutItem row in result.LayoutItems)
                            {
                                if (row != null && row.GridBagManager.LayoutItems.Contains(layoutItem))
                                {
                                    sectionContainer = row;
                                    return row.GridBagManager;
                                }
                            }
                        }
                    }
                    break;
            }

            // finally if the layout item belongs to the normal mode layout..
            if (result != null && result.LayoutItems.Contains(layoutItem))
            {
                return result;

            }

            return null;

        }

        #endregion // Maximize Layout Methods

        #region Tile Constraints Helper Methods

        // returns the logical row/column value based on the current calculated auto layout logic
        private int GetCurrenRowColumnHelper(ItemInfoBase info, bool isColumn)
        {

            LayoutItem baseItem = this.GetLayoutItem(info.Item);
            
            if (baseItem == null)
            {
                return -1;
            }

            if (this._isInMaximizedMode)
            {
                // TFS 127928 Note we want to code path attempt to directly reverse engineer where the
                // item if any ended up in the maximized layout
                // so the reload logic can determine it better: MaximizedItemTracker / GetContainingGridBagLayoutManager
                // all we really want to do is get if the max manager has it or not, so we can determine the state of the item
                if (info.GetIsMaximized())
                {
                    GridBagLayoutManager maxManager = this.GridBagLayoutMaximized;
                    int rowCol = GetRowColumnSlot(isColumn, baseItem, maxManager);
                    // Slots below 1 are reported as -1.
                    if (rowCol < 1)
                    {
                        return -1;
                    }
                    
                    switch (this._maximizedTileLocation)
                    {
                        case MaximizedTileLocation.Right:
                            // when were trying to get column info, return the incremented position to shift over
                            if (isColumn)
                            {
                                // With the maximized area on the right, the maximized column is
                                // reported one column over.
                                return rowCol + 1;
                            }
                            break;
                        case MaximizedTileLocation.Bottom:
                            // when were trying to get the row info, return r+ 1 to account for the layouts shifting
                            if (!isColumn)
                            {
                                return rowCol + 1;
                            }
                            break;
                    }
                    // array offsets only matter for maximized/minimized container
                    return rowCol;
                }  else  {
                    // minimized behaves in the same manner
                    GridBagLayoutManager minManager = this.GridBagLayoutMinimized;
                    int idx = minManager.LayoutItems.IndexOf(baseItem);
                    // Not found is reported as -1.
                    if (idx < 0)
                    {
                        return -1;
                    }

                    switch(this._maximizedTileLocation)
                    {
                        case MaximizedTileLocation.Left:
                            // when were trying to get column info in this mode we must shift down to the 
                            // appropriate position in our grid bag col info 
                            if (isColumn)
                            {
                                // With the maximized area on the left, minimized columns are
                                // shifted past the maximized columns.
                                idx += this._totalMaximizedColumns;
                            }
                            break;
                        case MaximizedTileLocation.Right:
                            // the offsets for the minimized columns are 0
                            if (isColumn)
                            {
                                return 0;
                            }
                            break;
                        case MaximizedTileLocation.Top:
                            // when were trying to get row info in this mode we must shift down to the 
                            // appropriate position in our grid bag col info 
                            if (!isColumn)
                            {
                                idx += this._totalMaximizedRows;
                            }
                            break;
                        case MaximizedTileLocation.Bottom:
                            // the offsets for the minimized rows are 0
                            if (!isColumn)
                            {
                                return 0;
                            }
                            break;
                    }
                    
                    return idx;
                }
            }
            
            
            
            
            // handle get the actual position in nontrivial layouts, we must math out the correct positions
            if ( this._tileLayoutOrder == TileLayoutOrder.UseExplicitRowColumnOnTile)
            {
                
                if ( ! isColumn)
                {
                    return info.GetCurrentRow(); 
                } else {
                    return info.GetCurrentColumn();
                }
            }

            ILayoutItem sectionContainer;
            GridBagLayoutManager bag = GetContainingGridBagLayoutManager(baseItem, out sectionContainer);
            if (bag == null)
            {
                return -1;
            }

            // for regular normal mode usage, we can extract it from our grid bag managers
            GridBagLayoutItemDimensionsCollection dims = bag.GetLayoutItemDimensions(this, bag);
            
            TileRowColumnLayoutItem intermediateSection = sectionContainer as TileRowColumnLayoutItem;
            // In variable layouts, the cross axis is the index of the containing row or column
            // within the overall manager.
            if (intermediateSection != null)
            {
                switch(this._tileLayoutOrder)
                {
                    case TileLayoutOrder.VerticalVariable:
                        if (isColumn)
                        {
                            return GetRowColumnSlot(isColumn, intermediateSection, GridBagLayoutNormalModeOverall);
                        }
                        break;
                    case TileLayoutOrder.HorizontalVariable:
                        if (!isColumn)
                        {
                            return GetRowColumnSlot(isColumn, intermediateSection, GridBagLayoutNormalModeOverall);
                        }
                        break;

                }
            }
            
            // no overriden case, so just return the regular
            return GetRowColumnSlot(isColumn, baseItem, bag);
                
        }

        // returns the tile constraints for the given element
        private ITileConstraints GetItemConstraints(DependencyObject element)
        {
            // Results are cached for the last element. Default constraints are fetched again only
            // when the tile state changes.
            if (_lastElement != element)
            {
                _lastElement = element;
                // get the tile state for the element and update the default constraints
                // if needed
                var curState = _panel.GetContainerState(element);
                if (!_lastElementState.HasValue || curState != _lastElementState.Value)
                {
                    _lastElementState = curState;
                    _lastElementDefaultConstraints = _panel.GetDefaultConstraints(curState);
                }

                _lastElementConstraints = _panel.GetContainerConstraints(element, curState);
            }

            return _lastElementConstraints;
        }
        #endregion //// Tile Constraints Helper Methods

        #region Snapshot
        private List<ItemRowColumnSizeInfo> GetItemRowColumnSnapshot()
        {
            List<ItemRowColumnSizeInfo> result = new List<ItemRowColumnSizeInfo>();

            if (_isInMaximizedMode)
            {

                GetItemRowColumnSnapshotHelper(result, GridBagLayoutMaximized.LayoutItems, null, null);
                GetItemRowColumnSnapshotHelper(result, GridBagLayoutMinimized.LayoutItems, null, null);

            }
            else
            {
                switch (_tileLayoutOrder)
                {
                    case TileLayoutOrder.Vertical:
                    case TileLayoutOrder.Horizontal:
                    default:
                        GetItemRowColumnSnapshotHelper(result, GridBagLayoutNormal.LayoutItems, null, null);
                        break;
                    case TileLayoutOrder.VerticalVariable:
                    case TileLayoutOrder.HorizontalVariable:

                        // go through each section and add it..
                        LayoutItemsCollection items = GridBagLayoutNormalModeOverall.LayoutItems;
                        int cItems = items.Count;
                        int? explicitRow = null;
                        int? explicitColumn = null;

                        // In VerticalVariable each section is one column, so its index becomes the
                        // column. Otherwise it becomes the row.
                        bool isHorizontalOrder = this._tileLayoutOrder == TileLayoutOrder.VerticalVariable;

                        for (int i = 0; i < cItems; i++)
                        {
                            TileRowColumnLayoutItem section = items[i] as TileRowColumnLayoutItem;
                            if (section == null)
                            {
                                Debug.Assert(false, "exception with item type");
                                break;
                            }

                            if (isHorizontalOrder)
                            {
                                explicitColumn = i;
                            }
                            else
                            {
                                explicitRow = i;
                            }

                            GetItemRowColumnSnapshotHelper(result, section.GridBagManager.LayoutItems, explicitRow, explicitColumn);
                        }
                        break;
                }

            }

            return result;
        }

        private void GetItemRowColumnSnapshotHelper(List<ItemRowColumnSizeInfo> list, LayoutItemsCollection layoutItems, int? explicitRow, int? explicitColumn)
        {
            int cItems = layoutItems.Count;

            for (int i = 0; i < cItems; i++)
            {
                LayoutItem curItem = (LayoutItem)layoutItems[i];
                if (curItem == null)
                {
                    Debug.Assert(false, "exception with item type");
                    break;
                }

                IGridBagConstraint item = curItem;

                // An explicit row or column, when given, overrides the item's own value within its
                // section.
                list.Add(new ItemRowColumnSizeInfo(curItem.ItemInfo,
                    explicitRow.HasValue ? explicitRow.Value : item.Row,
                    explicitColumn.HasValue ? explicitColumn.Value : item.Column,
                    curItem.TargetRect,
                    curItem.PreferredSizeCache)
                    );
            }
        }
        
        #endregion // Snapshot
        #endregion // Methods
    }
}
