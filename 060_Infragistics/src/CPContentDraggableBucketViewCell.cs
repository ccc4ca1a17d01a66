using System;
using System.Windows;

namespace Infragistics
{
    /// <summary>
    /// This class is a base class for BucketViewCell subclasses with content inside that supports drag and drop. 
    /// If SupportsDragging is overriden to return true, then the cell that subclasses should provide the method implementations for the cell getting dropped on. The following methods should be implemented:
    /// CanDragOverSection, CurrentDraggingIndex, OriginalDraggingIndex, SwapDraggingDataQuietly, CanMoveRow
    /// </summary>
    public abstract class CPContentDraggableBucketViewCell : CPBucketViewCell
    {
        private string _draggingItemId;
        
        /// <summary>
        /// Public constructor
        /// </summary>
        public CPContentDraggableBucketViewCell(string contextId, string identifier) : base(contextId, identifier)
        {

        }

        /// <summary>
        /// Public constructor
        /// </summary>
        public CPContentDraggableBucketViewCell(string contextId, string identifier, bool shadow) : base(contextId, identifier, shadow)
        {

        }

        /// <summary>
        /// Boolean if the cells content supports drop dragging
        /// </summary>
        protected virtual bool SupportsDragging
        {
            get
            {
                return false;
            }
        }

        #region DragAndDrop

        /// <summary>
        /// This method will clean up any of the barebones drag and drop we do. 
        /// </summary>
        public override bool DropOperationFinished(bool wasDroppedOn, string dropType, object o)
        {
            // A content drag only clears its id here; any other finished drop refreshes the grid
            // data instead.
            if (_draggingItemId != null)
            {
                _draggingItemId = null;
            }
            else if (GridView != null)
            {
                GridView.UpdateData(true);
            }

            // Always reports the drop as unhandled.
            return false;
        }

        /// <summary>
        /// This method indicates whether or not we should accept this drop operation
        /// </summary>
        public override bool AcceptsDropObject(String dropType, object o, CPList allDropKeysForDraggingObject)
        {
            if (SupportsDragging)
            {
                // Cleared first so a drop object that is not a string stops row reordering, though
                // the drop is still accepted.
                _draggingItemId = null;
                
                if (o is string)
                {
                    _draggingItemId = (string)o;
                }
                
                return true;
            }
            
            return false;
        }

        /// <summary>
        /// The current drag has left the view
        /// </summary>
        public override void DragHasLeftView(CPViewBase view)
        {
            // Only content drags that began with a string id are cleaned up or moved.
            if (_draggingItemId != null)
            {
                CleanUpContentDrag();
            }
        }

        /// <summary>
        /// The current drag is over a view
        /// </summary>
        public override void DragIsOverView(CPViewBase view, CPViewBase draggingView, object o, double x, double y)
        {
            if (_draggingItemId != null)
            {
                HandleContentDrag(x, y);
            }
        }

        #endregion

        #region template methods for subclasses

        /// <summary>
        /// Implemented by subclasses to indicate whether this row can be dragged on top of the givens ection.
        /// </summary>
        protected virtual bool CanDragOverSection(int section)
        {
            return true;
        }

        /// <summary>
        /// Implemented by subclasses so we can track the current index of the item being dragged.
        /// </summary>
        protected virtual int CurrentDraggingIndex
        {
            get;
            set;
        }

        /// <summary>
        /// Implemented by subclasses so we can undo a drag sequence if it gets cancelled
        /// </summary>
        protected virtual int OriginalDraggingIndex
        {
            get 
            { 
                // A value of -1 leaves no valid row to restore to; subclasses that enable dragging
                // override this.
                return -1;
            }
        }

        /// <summary>
        /// Implemented by subclasses to swap items from the given drag to point, but not save it into the entities for performance reasons.
        /// </summary>
        protected virtual void SwapDraggingDataQuietly(int from, int to)
        {
        }

        #endregion

        #region Draggin

        private void HandleContentDrag(double x, double y)
        {
            var point = this.TranslatePoint(new Point(x, y), Grid.GetPanel(0));
            // The point is taken relative to panel 0 for hit testing, while the auto-scroll check
            // below uses coordinates relative to the whole grid.
            CPCellPath cellPath = Grid.CellAtPoint(point.X, point.Y);

            //can't drop onto other sections
            if (!CanDragOverSection(cellPath.SectionIndex) || cellPath.RowIndex < 0)
            {
                CleanUpContentDrag();
            }
            else
            {
                //move the row
                int currentDraggingIndex = CurrentDraggingIndex;
                // Skipping when the pointer is still over the dragged row's own slot keeps haptics
                // and moves from firing on every pointer event.
                if (cellPath.RowIndex != currentDraggingIndex && CanMoveRow(currentDraggingIndex, cellPath.RowIndex))
                {
                    // The index is updated before the swap so that the tracked position matches
                    // the row's new slot even though the old value is still held in
                    // currentDraggingIndex for the move.
                    CurrentDraggingIndex = cellPath.RowIndex;

                    NativeUIUtility.Utility().TriggerHaptic(CPHapticType.DragSwap);
                    SwapDraggingDataQuietly(currentDraggingIndex, cellPath.RowIndex);

                    // The section is the one under the pointer; CanDragOverSection decides whether
                    // that section may receive the row.
                    Grid.MoveRow(cellPath.SectionIndex, currentDraggingIndex, cellPath.RowIndex, false);
                }
            }

            //check for scroll
            Point p = this.TranslatePoint(new Point(x, y), Grid);
            // Runs whether or not a row moved, so the grid keeps scrolling while the pointer rests
            // near an edge.
            Grid.CheckForVerticalAutoScroll(p.Y);
        }

        /// <summary>
        /// Implemented by subclasses to indicate whether can move an item to a different row
        /// </summary>
        protected virtual bool CanMoveRow(int fron, int to)
        {
            return true;
        }

        private void CleanUpContentDrag()
        {
            NativeUIUtility.Utility().TriggerHaptic(CPHapticType.DragLeave);
            // Restores the data before the grid so both reflect the original order; after this
            // CurrentDraggingIndex equals OriginalDraggingIndex, so a second clean-up moves the
            // row from and to the same index.
            SwapDraggingDataQuietly(CurrentDraggingIndex, OriginalDraggingIndex);
            
            //re-arrange to original position
            Grid.MoveRow(0, CurrentDraggingIndex, OriginalDraggingIndex, false);
            CurrentDraggingIndex = OriginalDraggingIndex;
        }

        #endregion
    }
}
