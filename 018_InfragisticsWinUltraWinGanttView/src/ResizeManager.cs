using System;
using Infragistics.Win.UltraWinGanttView.UIElements;
using Infragistics.Win.UltraWinScrollBar;
using Infragistics.Win.UltraWinSchedule;
using System.Drawing.Drawing2D;
using Infragistics.Win.UltraWinGanttView.Internal;
using Infragistics.Win.Misc;
using Infragistics.Win.UIActionNotification;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Manages the widths of the grid and chart areas and the dragging of the
    /// vertical splitter between them.
    /// </summary>
    internal class ResizeManager
    {
        private UltraGanttView control;

        private ResizeInfo currentSizeInfo;
        /// <summary>
        /// This holds a value only between a user-initiated drag start and its end or cancel. A
        /// cancel restores this value.
        /// </summary>
        private ResizeInfo? beforeDragSizeInfo;

        /// <summary>
        /// The grid's share of the width available to the two panes. It is used by proportional
        /// resizing and updated after every completed drag.
        /// </summary>
        private float gridWidthRatio = 0.5f;

        internal ResizeManager(UltraGanttView control)
        {
            this.control = control;

            this.Initialize();

            // hook up the resize event
            this.control.Resize += new EventHandler(this.control_Resize);
        }

        /// <summary>
        /// Initializes the widths for the grid and time scale areas
        /// </summary>
        private void Initialize()
        {
            GanttViewMetrics metrics = this.control.Metrics;
            int controlWidth = metrics.GetControlSize(false).Width;

            // The starting state comes from the control's grid width if one is set, otherwise from
            // the ratio.
            this.currentSizeInfo = CalculateInitialWidths(
                controlWidth,
                this.SplitterWidth,
                this.ScrollBarWidth,
                this.control.GridAreaWidthResolved,
                this.MinimumPaneWidth,
                this.gridWidthRatio
            );
        }

        /// <summary>
        /// Calculates the ResizeInfo for when the grid and chart pane widths need to be initialized.
        /// </summary>
        private static ResizeInfo CalculateInitialWidths(
            int controlWidth, int splitterWidth, 
            int scrollBarWidth, int gridWidthActual, 
            int minPaneWidth,
            float gridWidthRatio)
        {
            // we know that the sum of the widths must equal the width of the control
            int remainingWidth = controlWidth - (splitterWidth + scrollBarWidth);

            int gridWidth = gridWidthActual > 0
                ? gridWidthActual
                : (int)(remainingWidth * gridWidthRatio);

            // make sure we don't leave less room than the minimum pane width
            gridWidth = Math.Min(gridWidth, remainingWidth - minPaneWidth);

            // ensure that neither goes below the minimum width
            gridWidth = Math.Max(gridWidth, minPaneWidth);

            // always keep the chart width
            int chartWidth = remainingWidth - gridWidth;

            chartWidth = Math.Min(chartWidth, remainingWidth - minPaneWidth);
            chartWidth = Math.Max(chartWidth, minPaneWidth);

            // reconcile them all so that they always add up to the proper width
            int observedWidth = splitterWidth + scrollBarWidth + gridWidth + chartWidth;

            // When the minimums cannot both fit, the chart absorbs the difference. The sum still
            // matches the control width, even if that makes the chart narrower than the minimum or
            // negative.
            if (observedWidth != controlWidth)
            {
                chartWidth = controlWidth - (gridWidth + splitterWidth + scrollBarWidth);
            }

            return new ResizeInfo(gridWidth, chartWidth, splitterWidth, scrollBarWidth);
        }

        /// <summary>
        /// Detaches from Resize so that the control no longer references this manager.
        /// </summary>
        public void Dispose()
        {
            // unhook the resize event
            this.control.Resize -= new EventHandler(this.control_Resize);
        }

        /// <summary>
        /// Handles recalculation of horizontal sizing when the control resizes
        /// </summary>
        private void control_Resize(object sender, EventArgs e)
        {
            this.ResizeHelper(false);
        }

        /// <summary>
        /// Recalculates the grid and chart area widths based on the horizontal resize mode.
        /// </summary>
        internal void ResizeHelper(bool initialize = false)
        {
            // Rebuilds the starting widths first, for callers that changed the splitter, scrollbar
            // or grid width settings.
            if (initialize)
                this.Initialize();

            int gridWidth = 0;

            // switch on resize policy
            GanttViewHorizontalResizeMode resizePolicy = this.control.HorizontalResizeMode;

            GanttViewMetrics metrics = this.control.Metrics;
            gridWidth = this.control.GridAreaWidthResolved;

            int controlWidth = metrics.GetControlSize(false).Width;
            int scrollBarWidth = this.ScrollBarWidth;
            int splitterWidth = this.SplitterWidth;
            int remainingWidth = controlWidth - (scrollBarWidth + splitterWidth);
            int minPaneWidth = this.MinimumPaneWidth;


            // initialize grid width from property or prior resize
            bool lastResizeOp = false;
            // A grid width of 0 means no explicit width is set, so the width from the last resize
            // or drag is used.
            if (gridWidth == 0)
            {
                gridWidth = this.currentSizeInfo.GridAreaWidth;
                lastResizeOp = true;
            }

            int chartWidth = gridWidth;

            // always keep the chart width (remainder, that's the first attempt)
            int remainingChartWidth = remainingWidth - chartWidth;

            switch (resizePolicy)
            {
                case GanttViewHorizontalResizeMode.AnchorChart:
                    // AnchorChart keeps the chart width and lets the grid absorb the size change.
                    // For example, growing from 1000 to 1100 adds 100 to the grid.
                    int deltaWidth = controlWidth - this.currentSizeInfo.TotalWidth;
                    gridWidth += deltaWidth;
                    remainingChartWidth = this.currentSizeInfo.ChartAreaWidth;
                    break;

                case GanttViewHorizontalResizeMode.Proportional:
                    // The ratio is always used; every drag or explicit grid width updates it.
                    gridWidth = (int)(remainingWidth * this.gridWidthRatio);
                    // make sure we don't leave less room than the minimum pane width
                    gridWidth = Math.Min(remainingWidth - minPaneWidth, gridWidth);
                    // ensure that neither goes below the minimum width
                    gridWidth = Math.Max(gridWidth, minPaneWidth);
                    // always keep the chart width
                    remainingChartWidth = remainingWidth - gridWidth;
                    break;

                // AnchorGrid keeps the grid width. The chart takes the remainder computed above.
                case GanttViewHorizontalResizeMode.AnchorGrid:
                    // does nothing
                    break;
            }

            // Widths are stored locally only, and the control's grid width property is not written
            // back. This avoids feeding the resize loop.
            this.SetWidths(gridWidth, remainingChartWidth, false, false);
        }

        /// <summary>
        /// Handles the sizing logic for when the vertical partition is being dragged.
        /// </summary>
        public bool ProcessSplitterResize(int delta,
            GanttViewSplitterDragPhase phase,
            UIAction uiAction,
            bool notify)
        {
            // Code-driven drags raise no events and cannot be cancelled.
            bool validateAction = uiAction != UIAction.Code;
            
            VerticalSplitterDraggingEventArgs draggingArgs = null;
            VerticalSplitterDraggedEventArgs draggedArgs = null;

            switch (phase)
            {

                // Beginning and Moving only raise the cancellable event. Widths change only in the
                // Ending phase, using the total delta.
                case GanttViewSplitterDragPhase.Beginning:
                #region BeginningCase

                    // always clear out the before measurements at the start
                    this.beforeDragSizeInfo = null;

                    // only fire if the drag requires a true action
                    if (validateAction)
                    {
                        draggingArgs = new VerticalSplitterDraggingEventArgs(delta, phase, uiAction);
                        this.control.EventManager.FireEvent(GanttViewEventIds.VerticalSplitterDragging, draggingArgs);
                        if(draggingArgs.Cancel)
                            return false;

                        // record the state before the transaction, so if it gets canceled, we stand a chance of
                        // restoring the previous state in a mostly clean manner
                        this.beforeDragSizeInfo = this.currentSizeInfo;
                    }
                    break;
                    #endregion //BeginningCase

                case GanttViewSplitterDragPhase.Moving:
                    #region MovingCase
                    if (validateAction)
                    {
                        draggingArgs = new VerticalSplitterDraggingEventArgs(delta, phase, uiAction);
                        this.control.EventManager.FireEvent(GanttViewEventIds.VerticalSplitterDragging, draggingArgs);
                        if (draggingArgs.Cancel)
                        {
                            // Cancelling mid-drag restores the snapshot and releases mouse
                            // capture.
                            this.TerminateSplitterResize(true);
                            return false;
                        }
                    }
                    break;
                    #endregion //MovingCase

                case GanttViewSplitterDragPhase.Ending:
                    #region EndingCase

                    if (validateAction)
                    {
                        draggingArgs = new VerticalSplitterDraggingEventArgs(delta, phase, uiAction);
                        this.control.EventManager.FireEvent(GanttViewEventIds.VerticalSplitterDragging, draggingArgs);
                        if (draggingArgs.Cancel)
                        {
                            this.TerminateSplitterResize(true);
                            return false;
                        }
                    }

                    GanttViewMetrics metrics = this.control.Metrics;
                    int controlWidth = metrics.GetControlSize(false).Width;
                    int minimumPaneWidth = this.MinimumPaneWidth;
                    int splitterWidth = this.currentSizeInfo.SplitterWidth;
                    int scrollBarWidth = this.currentSizeInfo.ScrollBarWidth;
                    int oldGridWidth = this.currentSizeInfo.GridAreaWidth;
                    int oldChartWidth = this.currentSizeInfo.ChartAreaWidth;

                    // bail out if there isn't enough width to draw the splitter
                    if (controlWidth < splitterWidth + scrollBarWidth + (minimumPaneWidth * 2))
                        return false;

                    // constrain the grid width to minimum pane width
                    int totalWidth = oldGridWidth + oldChartWidth;
                    // Worked example: with grid 400, chart 578, delta 50 and minimum 100, the grid
                    // becomes 450. Its upper limit is 978 - 100 = 878.
                    int gridWidth = Math.Max(oldGridWidth + delta, minimumPaneWidth);
                    gridWidth = Math.Min(gridWidth, totalWidth - minimumPaneWidth);

                    // calculate the grid ratio. we need to do this before modifying chart pane size
                    int remainingWidth = controlWidth - (splitterWidth + scrollBarWidth);
                    // The ratio must be taken from the clamped grid width so that proportional
                    // resizing reproduces this split: 450 / 978 is about 0.46.
                    this.gridWidthRatio = (float)gridWidth / (float)remainingWidth;

                    // derive chart width from conforming grid width
                    int chartWidth = totalWidth - gridWidth;

                    // ensure that the chart width fits within the constrained min/max width
                    chartWidth = Math.Max(chartWidth, minimumPaneWidth);
                    chartWidth = Math.Min(chartWidth, totalWidth - minimumPaneWidth);

                    // now set the widths, applying the grid width to the control without notifying
                    this.SetWidths(gridWidth, chartWidth, false);
                    
                    // The chart's time slot layout depends on the chart width, so the scroll
                    // metrics are refreshed before repainting.
                    this.control.ScrollManager.OnTimelineAreaResize();
                    this.control.UIElement.DirtyChildElements(true);

                    if (notify)
                    {
                        this.control.InternalNotifyPropChange(GanttViewPropertyIds.GridAreaWidth);
                        this.control.InternalNotifyPropChange(GanttViewPropertyIds.ChartAreaWidth);
                    }

                    if (validateAction)
                    {
                        // notify the drag is complete, by which we mean, that the effects of dragging should be completed
                        draggedArgs =
                            new VerticalSplitterDraggedEventArgs(this.currentSizeInfo.GridAreaWidth,
                                this.currentSizeInfo.ChartAreaWidth,
                                uiAction
                            );


                        this.control.EventManager.FireEvent(GanttViewEventIds.VerticalSplitterDragged, draggedArgs);
                    }

                    // clear out the before measurements when done
                    this.beforeDragSizeInfo = null;
                    break;

                    #endregion //EndingCase
            }

            return true;
        }

        /// <summary>
        /// Terminates the splitter tracking 
        /// </summary>
        public void TerminateSplitterResize(bool canceled)
        {
            // Without a snapshot, for example after a code-driven drag, a cancel keeps the current
            // widths.
            if (canceled && this.beforeDragSizeInfo != null)
            {
                this.currentSizeInfo = (ResizeInfo)this.beforeDragSizeInfo;
            }

            this.beforeDragSizeInfo = null;

            UltraGanttViewUIElement uiElement = this.control.UIElement as UltraGanttViewUIElement;
            // Mouse capture must be released so that the splitter stops tracking the mouse.
            uiElement.TerminateCapture();

            uiElement.DirtyChildElements(true);
        }

        /// <summary>
        /// Sets the grid and chart area widths, applying the grid width to the control.
        /// </summary>
        private void SetWidths(int gridWidth, int chartWidth, bool notify)
        {
            this.SetWidths(gridWidth, chartWidth, notify, true);
        }

        /// <summary>
        /// Sets the grid and chart area widths.
        /// </summary>
        internal void SetWidths(int gridWidth, int chartWidth, bool notify, bool applyToControl)
        {
            // set local value
            this.currentSizeInfo.GridAreaWidth = gridWidth;

            if (applyToControl)
            {
                // store back as public value explicitly
                this.control.SetGridAreaWidth(gridWidth, notify);
            }

            this.currentSizeInfo.ChartAreaWidth = chartWidth;
        }
        #region Properties

        //MinimumPaneWidth 
        public int MinimumPaneWidth
        {
            get { return this.control.VerticalSplitterMinimumResizeWidthResolved; }
        }

        // SplitterWidth
        public int SplitterWidth
        {
            get { return this.control.VerticalSplitterWidthResolved; }
        }

        // ScrollBarWidth
        public int ScrollBarWidth
        {
            get { return this.control.Metrics.VerticalScrollBarWidth; }
        }

        // GridAreaWidth
        public int GridAreaWidth
        {
            get { return this.currentSizeInfo.GridAreaWidth; }
        }

        // ChartAreaWidth
        public int ChartAreaWidth
        {
            get { return this.currentSizeInfo.ChartAreaWidth; }
        }

        #endregion //Properties

        #region ResizeInfo structure

        /// <summary>
        /// A value type. Assigning it copies it, which is what allows the drag snapshot.
        /// </summary>
        internal struct ResizeInfo
        {
            public int GridAreaWidth;
            public int ChartAreaWidth;
            public int SplitterWidth;
            public int ScrollBarWidth;

            internal ResizeInfo(int gridAreaWidth, int chartAreaWidth,
            int splitterWidth, int scrollBarWidth)
            {
                this.GridAreaWidth = gridAreaWidth;
                this.ChartAreaWidth = chartAreaWidth;
                this.SplitterWidth = splitterWidth;
                this.ScrollBarWidth = scrollBarWidth;
            }

            // convenience property -- careful, it's not constant
            public int TotalWidth
            {
                get { return this.GridAreaWidth + this.ChartAreaWidth + this.SplitterWidth + this.ScrollBarWidth; }
            }
        };
        #endregion //ResizeInfo structure
    }
}
