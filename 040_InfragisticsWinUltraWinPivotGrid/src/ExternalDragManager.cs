/*
 * Handles dragging OLAP hierarchies and measures onto the pivot grid's column, row, measure and
 * filter drop areas. ProcessDragOver tracks which drop area is under the pointer and repaints the
 * old and new areas through OnDragEnter. It also auto-scrolls an area after the pointer rests on
 * its scroll region, and raises DropAreaDragOver to decide the drag effect. ProcessDragDrop finds
 * the target area, raises DropAreaDragDrop and, unless cancelled, asks the data source to insert
 * the item asynchronously. The current drop area and the hover timer are shared state, and
 * OnDragDrop resets both after each drop.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Olap;
using Infragistics.Olap.Core.Data;
using Infragistics.Win.UltraWinPivotGrid.UIElements;

namespace Infragistics.Win.UltraWinPivotGrid
{
    namespace Internal
    {
        internal class ExternalDragManager
        {
            UltraPivotGrid control;
            /// <summary>
            /// The drop area currently highlighted under the drag, or null when the drag is over no
            /// area; IsDragging reports this.
            /// </summary>
            PivotGridDropAreaBase currentDropArea;

            internal ExternalDragManager(UltraPivotGrid control)
            {
                this.control = control;
                // Setting AllowDrop here makes the control accept drag events once this manager
                // exists.
                control.AllowDrop = true;
            }

            internal bool IsDragging { get { return currentDropArea != null; } }

            internal void OnDragDrop()
            {
                currentDropArea = null;
                hover.Reset();
            }

            internal void OnDragLeave()
            {
                // Passing null clears the current area and repaints the one highlighted before.
                OnDragEnter(null);
            }

            internal void OnDragEnter(DropAreaUIElementBase dropAreaElement)
            {
                UIElement mainElement = control.UIElement;
                // Only the area object is kept between calls, not its element. The old element is
                // therefore found by searching the control's element tree with the stored area as
                // context.
                DropAreaUIElementBase oldElement =
                      (currentDropArea != null) ?
                          mainElement.GetDescendant(typeof(DropAreaUIElementBase), currentDropArea) as DropAreaUIElementBase
                        : null;

                bool shouldUpdate = false;

                if (oldElement != null)
                {
                    shouldUpdate = true;
                    oldElement.DirtyChildElements(true);
                }

                currentDropArea = dropAreaElement != null
                                    ? dropAreaElement.DropArea
                                    : null;

                if (dropAreaElement != null)
                {
                    shouldUpdate = true;
                    dropAreaElement.DirtyChildElements(true);
                }

                // Update is called only when at least one element was dirtied, so a drag outside
                // every area causes no repaint.
                if (shouldUpdate)
                {
                    control.Update();
                }
            }

            internal void ProcessDragDrop(DragEventArgs args)
            {
                try
                {
                    if (control.IsUILocked) { return; }

                    var clientPos = new Point(args.X, args.Y);
                    // DragEventArgs X and Y are screen coordinates, so they are converted to
                    // client coordinates before hit testing.
                    clientPos = control.PointToClient(clientPos);
                    var colDropArea = control.ElementFromPoint(clientPos, typeof(ColumnDropAreaUIElement), false) as ColumnDropAreaUIElement;
                    var rowDropArea = control.ElementFromPoint(clientPos, typeof(RowDropAreaUIElement), false) as RowDropAreaUIElement;
                    var msrDropArea = control.ElementFromPoint(clientPos, typeof(MeasureDropAreaUIElement), false) as MeasureDropAreaUIElement;
                    var flTrArea = control.ElementFromPoint(clientPos, typeof(FilterDropAreaUIElement), false) as FilterDropAreaUIElement;

                    var dragItem = args.Data.GetData(typeof(PivotGridDropAreaBase.DragWrapper))
                                                 as PivotGridDropAreaBase.DragWrapper;

                    var dragOlapItem = (dragItem != null)
                                            ? dragItem.OlapElement
                                            : null;

                    // Data that is not a DragWrapper, or that has no OLAP element, is ignored; the
                    // finally block still resets the drag state.
                    if (dragOlapItem == null) return;

                    var dragSrc = (dragItem != null)
                                            ? dragItem.DataSource
                                            : null;

                    // Only items dragged from this control's own OlapData are used; items from
                    // another data source are ignored.
                    var queryThisDx = (dragSrc == control.OlapData);

                    if (!queryThisDx) 
                        return;

                    Hierarchy h = null;
                    Measure m = null;
                    dragItem.TryGetMeasure(out m);
                    dragItem.TryGetHierarchy(out h);

                    var data = control.DataView;

                    // When several areas are hit, columns take precedence, then rows, then
                    // measures, then filters.
                    var targetElement = (DropAreaUIElementBase)colDropArea ?? (DropAreaUIElementBase)rowDropArea ?? (DropAreaUIElementBase)msrDropArea ?? flTrArea;

                    if (targetElement != null)
                    {
                        var targetArea = targetElement.DropArea;
                        var eventArgs = new DropAreaDragDropEventArgs(targetArea, dragOlapItem);

                        // fire DropAreaDragDrop event
                        control.RaiseEvent(UltraPivotGridEventIds.DropAreaDragDrop, eventArgs);

                        // A handler can set Cancel to stop the insert. Otherwise hierarchies go to
                        // the column, row or filter areas and measures only to the measure area;
                        // any other combination does nothing.
                        if (!eventArgs.Cancel)
                        {
                            int index = targetElement.GetDropItemIndex(clientPos);

                            if (colDropArea != null && h != null)
                            {
                                dragSrc.AxisInsertHierarchyAsync(AxisType.Columns, h, index, true, control);
                            }
                            else if (rowDropArea != null && h != null)
                            {
                                dragSrc.AxisInsertHierarchyAsync(AxisType.Rows, h, index, true, control);
                            }
                            else if (msrDropArea != null && m != null)
                            {
                                dragSrc.InsertMeasureAsync(m, index, true, control);
                            }
                            else if (flTrArea != null && h != null)
                            {
                                dragSrc.InsertFilterAsync(h, index, true, control);
                            }
                        }
                    }
                }
                finally
                {
                    // Runs on every exit path, early returns included, so the highlight and hover
                    // timer never outlive a drop.
                    OnDragDrop();
                }
            }

            internal DragDropEffects ProcessDragOver(Point clientPos, PivotGridDropAreaBase.DragWrapper dragItem)
            {
                if (dragItem == null) return DragDropEffects.None;
                if (control.IsUILocked) { return DragDropEffects.None; }

                var queryThisDx = (dragItem.DataSource == control.OlapData);

                if (!queryThisDx) 
                    return DragDropEffects.None;

                DropAreaUIElementBase dropArea = control.ElementFromPoint(clientPos, typeof(DropAreaUIElementBase), true) as DropAreaUIElementBase;

                PivotGridDropAreaBase newDropArea = dropArea != null
                                                       ? dropArea.DropArea
                                                       : null;

                // Leaving all drop areas clears the highlight and refuses the drop.
                if (newDropArea == null)
                {
                    OnDragLeave();
                    return DragDropEffects.None;
                }

                if (newDropArea != currentDropArea)
                {
                    OnDragEnter(dropArea);
                }

                hover.OnDragOver(clientPos);

                // After the pointer has stayed within THRESHOLD pixels for more than Hover.DELAY
                // milliseconds, a point in the area's scroll region scrolls it by its inner size.
                // Reset restarts the timer, so holding still scrolls again after each further
                // delay of about 500 ms.
                if (hover.IsHovering)
                {
                    hover.Reset();

                    ArrowDirection? arrowDirection = null;

                    if (dropArea.IsPointInScrollArea(clientPos, out arrowDirection))
                    {
                        Size delta = dropArea.RectInsideBorders.Size;
                        switch (arrowDirection.Value)
                        {
                            case ArrowDirection.Left:
                                newDropArea.DecrementScrollPos(delta);
                                break;
                            case ArrowDirection.Right:
                                newDropArea.IncrementScrollPos(delta);
                                break;
                        }

                        dropArea.DirtyChildElements(true);
                    }
                }

                // check for events
                bool acceptsDrop = newDropArea.AcceptsDrop(dragItem.OlapElement);
                var eventArgs = new DropAreaDragOverEventArgs(newDropArea, clientPos, dragItem.OlapElement, acceptsDrop);
                control.RaiseEvent(UltraPivotGridEventIds.DropAreaDragOver, eventArgs);

                // The drop is refused when the area rejects the element or a DropAreaDragOver
                // handler sets DisallowDrop; otherwise Move is reported.
                bool disallowDrop = (!acceptsDrop || eventArgs.DisallowDrop);

                return disallowDrop
                            ? DragDropEffects.None
                            : DragDropEffects.Move;
            }

            #region Hover

            Hover hover = new Hover();

            /// <summary>
            /// Measures how long the pointer has stayed roughly still during a drag, using
            /// Environment.TickCount in milliseconds.
            /// </summary>
            class Hover
            {
                public const int DELAY = 500; // in milliseconds
                const int THRESHOLD = 3; // how many pixels mouse can move before hover timer resets
                Point? lastLocation;
                int startTick;

                /// <summary>
                /// A startTick of 0 marks the timer as stopped, so the elapsed time reads 0 after
                /// Reset.
                /// </summary>
                int TimeElapsed { get { return startTick != 0 ? Environment.TickCount - startTick : 0; } }

                public bool IsHovering { get { return TimeElapsed > DELAY; } }

                public void OnDragOver(Point clientPos)
                {
                    if (lastLocation == null)
                    {
                        startTick = Environment.TickCount;
                        lastLocation = clientPos;
                    }
                    else
                    {
                        var xDiff = Math.Abs(clientPos.X - lastLocation.Value.X);
                        var yDiff = Math.Abs(clientPos.Y - lastLocation.Value.Y);
                        // Moving more than 3 pixels on either axis restarts the timer. Because
                        // lastLocation is cleared, the next call records a fresh start point and
                        // time.
                        if (xDiff > THRESHOLD || yDiff > THRESHOLD)
                        {
                            // reset timer
                            startTick = Environment.TickCount;
                            lastLocation = null;
                        }
                    }
                }

                public void Reset()
                {
                    lastLocation = null;
                    startTick = 0;
                }
            }

            #endregion // Hover
        }
    }
}
