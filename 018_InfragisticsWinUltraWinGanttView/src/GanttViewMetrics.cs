/*
 * Supplies the Gantt control's layout measurements and reacts to its property changes. The time
 * slot area width, scroll bar sizes and task area height are read live from the control. Row
 * heights per task are cached, and a shared default row height is kept, until an all-metrics dirty
 * clears both. OnPropertyChanged walks each notification's trigger chain and sorts the property
 * ids by enum type. It then picks a dirty context, calls Dirty, dirties the UI element tree and
 * finally re-raises the notification. A version counter is bumped on every change so callers can
 * detect staleness through IsPropertyChangeVersionDirty.
 */
using System;
using System.Collections.Generic;
using Infragistics.Shared;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinGanttView.UIElements;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.UltraWinGrid;
using System.Drawing;
using Infragistics.Win.UltraWinScrollBar;
using System.Windows.Forms;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinGanttView
{
    internal class GanttViewMetrics : TimelineMetricsBase
    {
        internal GanttViewMetrics(UltraGanttView control)
            : base(control)
        {
            // The field is assigned before Initialize is called, because members of this class
            // read this.control.
            this.control = control;

            this.Initialize();
        }

        #region Properties

        #region TimeSlotAreaWidth

        public override int TimeSlotAreaWidth
        {
            // The timeline's slot area is the resolved width of the chart pane.
            get { return this.control.ChartAreaWidthResolved; }
        }

        #endregion //TimeSlotAreaWidth

        #region HasVerticalScrollBar

        public override bool HasVerticalScrollBar(out bool enabled)
        {
            // A vertical scroll bar is always reported as present. It counts as enabled only when
            // a scroll manager exists and has vertical scrolling enabled.
            enabled = this.control.HasScrollManager ? this.control.ScrollManager.VScrollEnabled : false;
            return true;
        }

        #endregion //HasVerticalScrollBar

        #region TimelineColumnHeaderResizeArea

        /// <summary>
        /// Returns the rectangle that is the clickable area of the day column header element.
        /// </summary>
        public override Rectangle TimelineColumnHeaderResizeArea
        {
            get
            {
                // Starts from the control's full client size at the origin, then narrows to the
                // timeline part.
                Rectangle clientArea = new Rectangle(Point.Empty, base.GetControlSize(false));
                // if the timescale area is right aligned, return the right side of the control.
                int timeScaleWidth = this.TimeSlotAreaWidth;
                // Pins the rectangle to the right edge: with an 800-wide control and a 500-wide
                // time slot area, X becomes 300 and Width 500.
                clientArea.X = clientArea.Right - timeScaleWidth;
                clientArea.Width = timeScaleWidth;

                // we need to decrement the height of the control by the the size of the 
                // horizontal scrollbar. That's because if we don't, scrolling the scrollbar
                // will cause the itemcontainer scroll element to hit test positively in the ui.
                if (null != this.control && this.HasHorizontalScrollBar)
                {
                    // A scroll bar look is passed only when the control has a calendar look;
                    // otherwise null goes to the height resolver.
                    ScrollBarLook scrollBarLook = this.control.HasCalendarLook
                        ? this.control.CalendarLook.GetScrollBarLookIfAllocated()
                        : null;
                    // Trims the horizontal scroll bar's height off the bottom of the rectangle.
                    clientArea.Height -= ScrollBarLook.GetHorizontalScrollBarHeightResolved(this.control, scrollBarLook, this.control.ComponentRole);
                }

                return clientArea;
            }
        }

        #endregion //TimelineColumnHeaderResizeArea

        #region Splitter width
        public int SplitterWidth
        {
            get { return this.splitterWidth; }
        }
        #endregion //Splitter width

        #region VerticalScrollBarWidth
        public int VerticalScrollBarWidth
        {
            get
            {
                // Print rendering reserves no room for a vertical scroll bar.
                if (this.control.IsPrint) 
                {
                    return 0;
                }

                if (null != this.control && this.HasVerticalScrollBar())
                {
                    ScrollBarLook scrollBarLook = this.control.HasCalendarLook 
                        ? this.control.CalendarLook.GetScrollBarLookIfAllocated() 
                        : null;
                    // The resolved width depends on the optional scroll bar look and the control's
                    // component role.
                    return ScrollBarLook.GetVerticalScrollBarWidthResolved(this.control, scrollBarLook, this.control.ComponentRole);
                }
                else
                    return 0;
            }
        }
        #endregion //VerticalScrollBarWidth

        #region HorizontalScrollBarHeight
        public int HorizontalScrollBarHeight
        {
            get
            {
                // As with the vertical bar, printing reserves no room for a horizontal scroll bar.
                if (this.control.IsPrint) 
                {
                    return 0;
                }

                if (null != this.control && this.HasHorizontalScrollBar)
                {
                    ScrollBarLook scrollBarLook = this.control.HasCalendarLook
                        ? this.control.CalendarLook.GetScrollBarLookIfAllocated()
                        : null;
                    return ScrollBarLook.GetHorizontalScrollBarHeightResolved(this.control, scrollBarLook, this.control.ComponentRole);
                }
                else
                    return 0;
            }
        }
        #endregion //HorizontalScrollBarHeight

        #region TaskAreaHeight

        public int TaskAreaHeight
        {
            get
            {
                // Size is copied by value, so the subtractions below leave the control's size
                // untouched.
                Size controlSize = base.GetControlSize(false);
                
                // Example: a 400-high control with a 40-high header area and a 17-high scroll bar
                // gives 343. The result is not clamped, so a very short control can yield zero or
                // a negative height.
                controlSize.Height -= this.ColumnHeaderAreaHeight;
                controlSize.Height -= this.HorizontalScrollBarHeight;

                return controlSize.Height;
            }
        }

        #endregion //TaskAreaHeight

        #region PropertyChangeVersion

        /// <summary>
        /// Starts at int.MinValue and goes up by one on every property notification.
        /// </summary>
        internal int PropertyChangeVersion { get { return this.propertyChangeVersion; } }

        internal bool IsPropertyChangeVersionDirty(ref int value)
        {
            // Returns true when the caller's copy differs and syncs that copy in the same call.
            // Repeated calls with one variable therefore return true once, then false until the
            // next property change.
            bool result = value != this.propertyChangeVersion;
            value = this.propertyChangeVersion;
            return result;
        }
        #endregion //PropertyChangeVersion

        #endregion //Properties

        #region Methods
        #region Public

        /// <summary>
        /// Resolves a row height in priority order: an explicit height from the control, then the
        /// per-task cache, then the shared default when allowed, and otherwise a freshly computed
        /// height that is cached.
        /// </summary>
        public int GetRowHeight(UltraGridLayout layout, UltraGridRow row, Task task, bool canUseDefaultHeight)
        {
            if (this.rowHeightCache == null)
                this.rowHeightCache = new Dictionary<Task, int>();

            // A positive value is an explicit height for this task. Zero or less falls through to
            // the cached and computed paths.
            int height = this.control.GetTaskRowHeight(task);
            
            ResolvedTaskSettings resolvedTaskSettings = this.control.GetResolvedTaskSettings(task);
            // The floor is the task's resolved bar height plus the fixed padding. With the default
            // bar height of 9 and padding of 4, that gives 13.
            int minimumHeight = resolvedTaskSettings.BarHeight + TaskMetrics.VerticalPadding;

            if (height > 0)
            {
                // Need to calculate the row height to be the height of 
                // row element elements and the default style in the 
                // GanttViewTaskListBandDefinition.Override.RowSizing is set to FixedSizing
                int fixedSizeHeight = Math.Max(minimumHeight, row.HeightInsideRowBorders + 1);

                // Continuing the example, an explicit height of 25 gives max(21, 24) = 24. This
                // path never writes to the cache.
                return Math.Max(fixedSizeHeight, height - 1);
            }

            // Cached values already include the touch adjustment and the minimum clamp, so they
            // are returned as is.
            if (this.rowHeightCache.TryGetValue(task, out height))
                return height;

            if (canUseDefaultHeight)
            {
                // The default is taken from the first row that reaches this point and is shared by
                // every task until Dirty(All) clears it.
                if (!this.defaultRowHeight.HasValue)
                    this.defaultRowHeight = Math.Max(row.HeightInsideRowBorders + 1, minimumHeight);
                
                // The touch adjustment is applied on each call and is not stored in
                // defaultRowHeight.
                return TouchUtilities.AdjustForTouchMode(this.timelineControl.Control, this.timelineControl.AreTouchMetricsEnabled,
                    this.defaultRowHeight.Value, true);
            }

            // The touch adjustment is applied before the minimum clamp, so the clamp has the final
            // say.
            height = TouchUtilities.AdjustForTouchMode(this.control, this.timelineControl.AreTouchMetricsEnabled, row.HeightInsideRowBorders + 1, true);
            
            height = Math.Max(height, minimumHeight);

            // No duplicate key is possible here, since TryGetValue has just missed for this task.
            this.rowHeightCache.Add(task, height);

            return height;
        }

        #endregion //Public

        #region Internal

        internal override void OnPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Bumped for every notification, whatever its property id, so version watchers see
            // each change.
            this.propertyChangeVersion++;

            // A new CalendarInfo is handled first. If the current project is unassigned it is
            // cleared and the task manager is re-attached to the new calendar info, then the root
            // task collection is hooked.
            if (e.ChangeInfo.PropId is PropertyIds && (PropertyIds)e.ChangeInfo.PropId == PropertyIds.CalendarInfo)
            {
                Project project = this.control.Project;
                if (project.IsUnassigned)
                {
                    this.control.Project = null;
                    this.control.TaskManager.OnCalendarInfoAttachedHelper(null, this.control.CalendarInfo);
                }

                this.control.TaskManager.HookRootTasksCollectionChanged(this.control.CalendarInfo, true);
            }

            UIElement uiElement = this.control.UIElement;

            DirtyMetricsContext dirtyMetricsContext = DirtyMetricsContext.None;

            bool dirtyElements = false;

            List<PropChangeInfo> changeInfos = new List<PropChangeInfo>(5);
            // Walks from the reported change down through each Trigger link, so every property
            // that led to this notification is considered.
            for (PropChangeInfo changeInfo = e.ChangeInfo; changeInfo != null; changeInfo = changeInfo.Trigger)
                changeInfos.Add(changeInfo);

            Dictionary<TimelineViewPropertyIds, object> timelinePropIds = null;
            Dictionary<GanttViewPropertyIds, object> planningPropIds = null;
            Dictionary<PropertyIds, object> strPropIds = null;
            Dictionary<AppearancePropIds, object> appearancePropIds = null;
            Dictionary<SubObjectBase.NotifyId, object> subObjectPropIds = null;
            Dictionary<TaskSettingsPropertyIds, object> taskSettingsIds = null;

            // build a list of root-triggered prop-ids
            foreach (PropChangeInfo propChangeInfo in changeInfos)
            {
                // Ids are split by enum type into separate maps. Only the first occurrence of each
                // id is kept, storing that link's trigger, and ids of any other type are ignored.
                if (propChangeInfo.PropId is PropertyIds)
                {
                    if (strPropIds == null)
                        strPropIds = new Dictionary<PropertyIds, object>();

                    // since some elements in the prop trigger chain can appear twice, use the first triggering element
                    if (!(strPropIds.ContainsKey((PropertyIds)propChangeInfo.PropId)))
                    {
                        strPropIds.Add((PropertyIds)propChangeInfo.PropId, propChangeInfo.Trigger);
                    }
                }
                else if (propChangeInfo.PropId is GanttViewPropertyIds)
                {
                    if (planningPropIds == null)
                        planningPropIds = new Dictionary<GanttViewPropertyIds, object>();

                    if (!(planningPropIds.ContainsKey((GanttViewPropertyIds)propChangeInfo.PropId)))
                    {
                        planningPropIds.Add((GanttViewPropertyIds)propChangeInfo.PropId, propChangeInfo.Trigger);
                    }
                }
                else if (propChangeInfo.PropId is TimelineViewPropertyIds)
                {
                    if (timelinePropIds == null)
                        timelinePropIds = new Dictionary<TimelineViewPropertyIds, object>();

                    if (!(timelinePropIds.ContainsKey((TimelineViewPropertyIds)propChangeInfo.PropId)))
                    {
                        timelinePropIds.Add((TimelineViewPropertyIds)propChangeInfo.PropId, propChangeInfo.Trigger);
                    }
                }
                else if (propChangeInfo.PropId is AppearancePropIds)
                {
                    if (appearancePropIds == null)
                        appearancePropIds = new Dictionary<AppearancePropIds, object>();

                    if (!(appearancePropIds.ContainsKey((AppearancePropIds)propChangeInfo.PropId)))
                    {
                        appearancePropIds.Add((AppearancePropIds)propChangeInfo.PropId, propChangeInfo.Trigger);
                    }
                }
                else if (propChangeInfo.PropId is SubObjectBase.NotifyId)
                {
                    if (subObjectPropIds == null)
                        subObjectPropIds = new Dictionary<SubObjectBase.NotifyId, object>();

                    if (!(subObjectPropIds.ContainsKey((SubObjectBase.NotifyId)propChangeInfo.PropId)))
                    {
                        subObjectPropIds.Add((SubObjectBase.NotifyId)propChangeInfo.PropId, propChangeInfo.Trigger);
                    }
                }
                else if (propChangeInfo.PropId is TaskSettingsPropertyIds)
                {
                    if (taskSettingsIds == null)
                        taskSettingsIds = new Dictionary<TaskSettingsPropertyIds, object>();

                    if (!(taskSettingsIds.ContainsKey((TaskSettingsPropertyIds)propChangeInfo.PropId)))
                    {
                        taskSettingsIds.Add((TaskSettingsPropertyIds)propChangeInfo.PropId, propChangeInfo.Trigger);
                    }
                }
            }

            #region timelinePropIds

            // process all the timeline elements
            if (timelinePropIds != null)
            {
                // Changes that alter column header sizing need only the column metrics dirtied.
                if (timelinePropIds.ContainsKey(TimelineViewPropertyIds.ImageSize) ||
                    timelinePropIds.ContainsKey(TimelineViewPropertyIds.PrimaryIntervalColumnHeaderAppearance) ||
                    timelinePropIds.ContainsKey(TimelineViewPropertyIds.AdditionalIntervalColumnHeaderAppearance) ||
                    timelinePropIds.ContainsKey(TimelineViewPropertyIds.UseSameColumnWidthsForPrimaryAndAdditionalIntervals) ||
                    timelinePropIds.ContainsKey(TimelineViewPropertyIds.ColumnWidth))
                {
                    // Each assignment to dirtyMetricsContext replaces the previous one rather than
                    // combining with it, so the last matching branch below decides the context.
                    dirtyMetricsContext = DirtyMetricsContext.ColumnMetrics;
                }
                
                if (timelinePropIds.ContainsKey(TimelineViewPropertyIds.PrimaryInterval) ||
                    timelinePropIds.ContainsKey(TimelineViewPropertyIds.DateTimeIncrementOverride))
                {
                    // Visible intervals are reset before Dirty runs, so the recalculation sees the
                    // new interval set.
                    this.control.TimelineSettings.ResetVisibleIntervals();
                    dirtyMetricsContext = DirtyMetricsContext.All;
                }

                if (timelinePropIds.ContainsKey(TimelineViewPropertyIds.TimelineAreaHeaderScrollingBehaviorOverride))
                {
                    // Only the horizontal scroll metrics are refreshed here; the dirty context is
                    // left unchanged.
                    this.control.ScrollManager.DirtyHorizontalMetrics();
                }

                if (timelinePropIds.ContainsKey(TimelineViewPropertyIds.UseSameColumnWidthsForPrimaryAndAdditionalIntervals) ||
                    timelinePropIds.ContainsKey(TimelineViewPropertyIds.ColumnWidth) ||
                    timelinePropIds.ContainsKey(TimelineViewPropertyIds.AreAmPmTokensRemoved))
                {
                    // Column width and AM/PM token changes also re-run the control's primary
                    // interval format handling.
                    this.control.OnPrimaryIntervalFormatChanged();
                }
            }
            #endregion //timelinePropIds

            #region planningPropIds

            // process all the timeline view elements
            if (planningPropIds != null)
            {
                if (planningPropIds.ContainsKey(GanttViewPropertyIds.ColumnHeaderAppearance) ||
                    planningPropIds.ContainsKey(GanttViewPropertyIds.NonWorkingHourAppearance) ||
                    planningPropIds.ContainsKey(GanttViewPropertyIds.WorkingHourAppearance) ||
                    planningPropIds.ContainsKey(GanttViewPropertyIds.AutoAddAdditionalInterval))
                {
                    // Header, working-hour and non-working-hour appearances, and the auto-added
                    // interval, affect column metrics only.
                    dirtyMetricsContext = DirtyMetricsContext.ColumnMetrics;
                }

                if (planningPropIds.ContainsKey(GanttViewPropertyIds.AdditionalIntervals) ||
                    planningPropIds.ContainsKey(GanttViewPropertyIds.PrimaryInterval))
                {
                    this.control.TimelineSettings.ResetVisibleIntervals();
                    dirtyMetricsContext = DirtyMetricsContext.All;
                }

                if (planningPropIds.ContainsKey(GanttViewPropertyIds.GridSettings))
                {
                    // Grid settings can change row layout, so vertical scroll metrics are
                    // refreshed along with everything else.
                    this.control.ScrollManager.DirtyVerticalMetrics();
                    dirtyMetricsContext = DirtyMetricsContext.All;
                }

                if (planningPropIds.ContainsKey(GanttViewPropertyIds.PrimaryInterval))
                {
                    // This runs in addition to the interval reset made above for the same id.
                    this.control.OnPrimaryIntervalFormatChanged();
                }
                if (planningPropIds.ContainsKey(GanttViewPropertyIds.TimelineSettings))
                {
                    // A new TimelineSettings object likewise refreshes vertical scroll metrics and
                    // all metrics.
                    this.control.ScrollManager.DirtyVerticalMetrics();
                    dirtyMetricsContext = DirtyMetricsContext.All;
                }
            }
            #endregion //planningPropIds

            #region strPropIds

            // process all the property elements
            if (strPropIds != null)
            {
                if (strPropIds.ContainsKey(PropertyIds.RenderForPrint))
                {
                    dirtyMetricsContext = DirtyMetricsContext.All;
                }

                if (strPropIds.ContainsKey(PropertyIds.LogicalDayOffset) ||
                    strPropIds.ContainsKey(PropertyIds.LogicalDayDuration))
                {
                    // This can replace an All chosen just above for RenderForPrint. The
                    // display-style check that follows can raise it back to All.
                    dirtyMetricsContext = DirtyMetricsContext.ScrollRange;
                }

                if (strPropIds.ContainsKey(PropertyIds.DateTimeDisplayStyle) ||
                    strPropIds.ContainsKey(PropertyIds.MonthDisplay) ||
                    strPropIds.ContainsKey(PropertyIds.Appearance) ||
                    strPropIds.ContainsKey(PropertyIds.ShapeWhiteSpace))
                {
                    dirtyMetricsContext = DirtyMetricsContext.All;
                }
            }
            #endregion //strPropIds

            if (appearancePropIds != null)
            {
                // Any appearance property change invalidates every metric.
                dirtyMetricsContext = DirtyMetricsContext.All;
            }

            if (taskSettingsIds != null && taskSettingsIds.ContainsKey(TaskSettingsPropertyIds.BarHeight))
            {
                // A bar height change alters the row minimum, so the cached cell child elements
                // are invalidated further down.
                dirtyElements = true;
            }

            if (dirtyMetricsContext != DirtyMetricsContext.None)
            {
                // Dirty is skipped entirely when no handled id was found.
                this.Dirty(dirtyMetricsContext);
            }

            if (null != uiElement)
            {
                if (dirtyElements)
                {
                    // The cell element cache version is bumped before the child elements are
                    // dirtied.
                    this.control.BumpCellChildElementsCacheVersion(true, false);
                }

                // When a UI element exists, its children are dirtied on every notification, even
                // if no metrics changed.
                uiElement.DirtyChildElements(true);
            }

            // Listeners are notified last, after metrics and elements are already invalidated.
            this.RaisePropertyChanged(e);
        }

        private void RaisePropertyChanged(PropertyChangedEventArgs args)
        {
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, args);
        }

        /// <summary>
        /// Dirties the cached metrics.
        /// </summary>
        public override void Dirty(DirtyMetricsContext context)
        {
            // All covers both the column metrics branch and the scroll range branch, and
            // additionally clears the row height caches.
            bool dirtyAll = context == DirtyMetricsContext.All;

            // dirty the the column header elements, if we are not only dirtying the scroll regions
            if (dirtyAll || context == DirtyMetricsContext.ColumnMetrics)
            {
                // recalc the horizontal metrics. we always do this b/c column metrics can affect its logic
                this.control.ScrollManager.DirtyHorizontalMetrics();

                // The check avoids dirtying a column metrics table that has not been created yet.
                if (this.HasColumnMetricsTableBeenCreated)
                    this.ColumnMetrics.DirtyMetrics();

                // We have a cached list of the column header height, since our list of columns can change, so we need to dirty as well
                //
                this.control.TaskManager.FirePropertyChanged(Internal.TaskManagerPropertyChangedType.ColumnHeaderAreaHeight, this.ColumnHeaderAreaHeight, Internal.TaskManagerPropertyChangedTrigger.Code);
            }

            // if dirtying everything, recalc the scroll manager calcs
            if (dirtyAll || context == DirtyMetricsContext.ScrollRange)
            {                
                // The logical day is verified before the horizontal metrics are dirtied, so the
                // scroll range is rebuilt from the checked values.
                this.control.ScrollManager.VerifyForLogicalDay();
                this.control.ScrollManager.DirtyHorizontalMetrics();
            }

            if (dirtyAll)
            {
                // Only Dirty(All) clears these, so the next GetRowHeight recomputes and re-caches
                // each task's height.
                this.rowHeightCache = null;
                this.defaultRowHeight = null;
            }
        }
        #endregion //Internal

        #endregion //Methods

        #region Fields

        private UltraGanttView control;
        /// <summary>
        /// Created lazily by GetRowHeight and dropped by Dirty(All). It holds touch-adjusted,
        /// minimum-clamped heights keyed by task.
        /// </summary>
        private Dictionary<Task, int> rowHeightCache;
        /// <summary>
        /// Null until the first default-height request, and reset to null by Dirty(All).
        /// </summary>
        private int? defaultRowHeight;

        private int propertyChangeVersion = int.MinValue;

        /// <summary>
        /// Raised at the end of OnPropertyChanged with the original event arguments.
        /// </summary>
        internal event EventHandler<PropertyChangedEventArgs> PropertyChanged;

        internal const int DefaultSplitterWidth = 5;
        /// <summary>
        /// Exposed through SplitterWidth and initialized from DefaultSplitterWidth.
        /// </summary>
        private int splitterWidth = DefaultSplitterWidth;
        #endregion //Fields
    }
}
