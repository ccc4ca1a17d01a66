/*
 * Decides which header operation handles an input over a row or column header. A right press opens
 * the context menu. Otherwise the pointer is matched to item boundaries along the header's axis:
 * near an edge it resizes, or unhides a hidden neighbor; elsewhere it selects and hot-tracks. A
 * left double click outside edit mode turns both resize choices into auto-size. The five
 * operations are created once and reused, and the index to act on is written into the chosen
 * operation before it is returned.
 */
using System;
using Infragistics.Controls.Core;
using Infragistics.Documents.Excel;
using Infragistics.Portable;
using Infragistics.Shared;
using Infragistics.Controls.Primitives;
using System.Linq;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Manages user interaction for a <see cref="SpreadsheetScrollRegion"/>.
    /// </summary>
    internal class SpreadsheetScrollRegionInteractionManager : SpreadsheetInteractionManager<SpreadsheetScrollRegion>
    {
        #region Fields

        private SpreadsheetHeaderSelectionOperation _selectionOperation;
        private SpreadsheetHeaderResizeOperation _resizeOperation;
        private SpreadsheetHeaderResizeOperation _unhideOperation;
        private SpreadsheetHeaderResizeOperation _autoSizeOperation;
        private SpreadsheetHeaderContextMenuOperation _contextMenuOperation;

        /// <summary>
        /// Default hit widths in pixels: 8 after an item's start edge and 7 before its end edge.
        /// </summary>
        internal const double NearResizeOffset = 8;
        internal const double FarResizeOffset = 7;

        #endregion // Fields
        #region Constructor
        internal SpreadsheetScrollRegionInteractionManager(SpreadsheetScrollRegion scrollRegion, ISpreadsheetInteractionManagerOwner owner)
            : base(scrollRegion, owner)
        {
            this._selectionOperation = new SpreadsheetHeaderSelectionOperation();
            this._resizeOperation = new SpreadsheetHeaderResizeOperation(SpreadsheetHeaderResizeType.Resize);
            this._unhideOperation = new SpreadsheetHeaderResizeOperation(SpreadsheetHeaderResizeType.Unhide);
            this._autoSizeOperation = new SpreadsheetHeaderResizeOperation(SpreadsheetHeaderResizeType.AutoSize);
            this._contextMenuOperation = new SpreadsheetHeaderContextMenuOperation();
        }
        #endregion // Constructor

        #region Properties

        internal override Spreadsheet Control
        {
            get { return (Spreadsheet)this.View.ActiveSelection.Spreadsheet; }
        }

        #endregion // Propeties

        #region Methods

        #region Internal

        internal override SpreadsheetMouseOperation<SpreadsheetScrollRegion> GetMouseOperation(InputProxy proxy)
        {
            var relativePoint = proxy.GetRelativePoint();
            var scrollRegion = this.View;
            // Row headers measure along Y and column headers along X.
            bool isRowHeader = scrollRegion is SpreadsheetRowScrollRegion;
            float mousePosition = isRowHeader ? relativePoint.Y : relativePoint.X;

            double[] positions = scrollRegion.GetRelativeItemPositions(true, false);

            double resizeOffsetNear = NearResizeOffset;
            double resizeOffsetFar = FarResizeOffset;
            Spreadsheet spreadsheet = this.Control;
            bool isInEditMode = spreadsheet != null && spreadsheet.IsInEditMode;
            bool canResizeHeader = spreadsheet != null && spreadsheet.CanResizeHeader(isRowHeader);
            SpreadsheetHeaderResizeOperation unhideResizeOp = this._unhideOperation;
            SpreadsheetHeaderResizeOperation regularResizeOp = this._resizeOperation;

            // Unlike the cell check, modifier keys do not block a double-click auto-size.
            bool isDoubleClickAutosize = !isInEditMode
                && proxy.IsInputContactPressed()
                && proxy.GetChangeType() == InputContactChangeType.MouseLeftButton
                && proxy.GetInputClickCount() == 2;

            if (isDoubleClickAutosize)
            {
                regularResizeOp = this._autoSizeOperation;
                unhideResizeOp = this._autoSizeOperation;
            }

            // The right press is checked before any resize zone, so it always opens the menu.
            if (proxy.IsInputContactPressed() && proxy.GetChangeType() == InputContactChangeType.MouseRightButton)
            {
                return this._contextMenuOperation;
            }
            else if (positions.Length == 0)
            {
                // have no items, check if anything is hidden that we can unhide
                if (scrollRegion.PreviousVisibleItemIndex.HasValue)
                {
                    // there is something hidden before the first visible item
                    if (canResizeHeader && mousePosition < resizeOffsetFar)
                    {
                        unhideResizeOp.IndexToResize = scrollRegion.MaxItemIndex;
                        return unhideResizeOp;
                    }

                    return null;
                }
                else if (canResizeHeader && mousePosition < resizeOffsetFar)
                {
                    // nothing hidden, we showed 0 items because the pane has no size, interpret first close as 'resize previous'
                    unhideResizeOp.IndexToResize = scrollRegion.MaxItemIndex;
                    return unhideResizeOp;
                }
                else
                {
                    return null;
                }
            }

            // The loop finds the first boundary past the pointer, so the pointer lies over item
            // i-1, which spans positions[i-1] to positions[i].
            for (int i = 1; i < positions.Length; i++)
            {
                if (mousePosition < positions[i])
                {
                    double deltaNext = positions[i] - mousePosition;
                    double deltaPrevious = mousePosition - positions[i - 1];
                    double itemSize = positions[i] - positions[i - 1];

                    // For items under 30 pixels, both zones shrink to a quarter of the size, with
                    // a floor of 1. A 20-pixel item gets 5-pixel zones, and a 2-pixel item gets 1.
                    if (30 > itemSize)
                    {
                        // if item size is less than 30, scale the resize offsets to the item size
                        resizeOffsetFar = Math.Max(itemSize * 0.25, 1);
                        resizeOffsetNear = Math.Max(itemSize * 0.25, 1);
                    }

                    if (canResizeHeader && !isInEditMode)
                    {
                        // Example with positions {0, 64, 128}: a pointer at 70 is 6 from 64, which
                        // is under 8, so the item before the boundary is resized, or a hidden one
                        // just before item i-1 is unhidden. A pointer at 60 is 4 from 64, which is
                        // under 7, so item i-1 is resized.
                        if (deltaPrevious < resizeOffsetNear)
                        {
                            if (scrollRegion.IsPreviousItemHidden(i - 1, false))
                            {
                                unhideResizeOp.IndexToResize = scrollRegion.ItemPositions[i - 1].Index - 1;
                                return unhideResizeOp;
                            }
                            else if (i != 1)
                            {
                                regularResizeOp.IndexToResize = scrollRegion.ItemPositions[i - 2].Index;
                                return regularResizeOp;
                            }
                        }
                        else if (deltaNext < resizeOffsetFar)
                        {
                            // mouse is over the border to next item
                            regularResizeOp.IndexToResize = scrollRegion.ItemPositions[i - 1].Index;
                            return regularResizeOp;
                        }
                    }
                    // select header item
                    if (Owner.IsMouseOver())
                    {
                        this._selectionOperation.HotTrackedItemIndex = scrollRegion.ItemPositions[i - 1].Index;
                    }
                    else
                    {
                        this._selectionOperation.HotTrackedItemIndex = null;
                    }

                    return this._selectionOperation;
                }
            }

            // if was not found between 2 items, we are near the end of the header, check if there is some other element to the right/bottom.
            if (canResizeHeader && !isInEditMode && scrollRegion.NextVisibleItemIndex == null && scrollRegion.ItemPositions.Last().Index < scrollRegion.MaxItemIndex)
            {
                unhideResizeOp.IndexToResize = scrollRegion.MaxItemIndex;
                return unhideResizeOp;
            }

            return null;
        }

        #endregion
        #endregion // Methods
    }
}
