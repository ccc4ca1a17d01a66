namespace Infragistics.Win.UltraWinGanttView
{
    #region Using directives
    using System;
    using System.Collections.Generic;
    using System.Text;
    using System.Drawing;
    using System.Windows.Forms;
    using System.ComponentModel;
    
    using Infragistics.Shared;
    using Infragistics.Win;
    using Infragistics.Win.UltraWinGanttView.UIElements;
    using Infragistics.Win.UltraWinGanttView.Internal;
    using Infragistics.Win.UltraWinGanttView.Grid;
    using Infragistics.Win.UltraWinGanttView.UIActionNotification;
    using Infragistics.Win.Touch;
    using Infragistics.Win.AppStyling;
    using Infragistics.Win.UltraWinSchedule;
    using Infragistics.Win.UltraWinSchedule.TimelineView;
    using Infragistics.Win.UltraWinSchedule.Timeline;
    using Infragistics.Win.UltraWinSchedule.Timeline.UIActionNotification;
    using Infragistics.Win.UltraWinSchedule.TaskUI;
    using Infragistics.Win.UltraWinGrid;
    using Infragistics.Win.UltraWinEditors;
    using Infragistics.Win.UltraWinTabControl;
    using Infragistics.Win.UltraMessageBox;
    #endregion Using directives

    #region UltraGanttView
    /// <summary>
    /// Displays a Gantt chart representing project tasks and resources.
    /// </summary>
    [Designer("Infragistics.Win.Design.GanttView.UltraGanttViewDesigner, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb")]
    [LicenseProvider(typeof(UltraLicenseProvider))]
    [UltraLicense("UltraGanttView")]
    [LocalizedDescription("UltraGanttView_Description")]
    [ToolboxBitmap(typeof(UltraGanttView), "ToolboxBitmaps.CLR2.GanttChart.png")]
    public class UltraGanttView : UltraScheduleControlBase, ITimelineControl, IUIActionNotifier, IUltraLicensedComponent, ISelectionManager, IGestureConsumer
    {
        #region Member vars

        /// <summary>
        /// The default width (in pixels) of the vertical splitter.
        /// </summary>
        public const int DefaultSplitterWidth = 5;

        /// <summary>
        /// The default minimum width (in pixels) for the grid or chart area.
        /// </summary>
        private const int DefaultMinimumPaneWidth = 10;

        /// <summary>
        /// The default value for the <see cref="HorizontalResizeMode"/> property.
        /// </summary>
        private const GanttViewHorizontalResizeMode DefaultHorizontalResizeMode = GanttViewHorizontalResizeMode.AnchorGrid;

        /// <summary>
        /// The default value for the <see cref="AutoDisplayDefaultContextMenu"/> property.
        /// </summary>
        private const AutoDisplayDefaultContextMenu DefaultAutoDisplayDefaultContextMenu = AutoDisplayDefaultContextMenu.GridArea;

        /// <summary>
        /// The default value for the <see cref="AutoDisplayTaskDialog"/> property.
        /// </summary>
        private const AutoDisplayTaskDialog DefaultAutoDisplayTaskDialog = AutoDisplayTaskDialog.GridArea;

        /// <summary>
        /// The default value for the AutoResetConstraintDateTime setting.
        /// </summary>
        internal const bool DEFAULT_AutoResetConstraintDateTime = true;

        /// <summary>
        /// The default value for the AllowDelete setting.
        /// </summary>
        internal const bool DEFAULT_AllowDelete = true;

        /// <summary>
        /// The default value for the AllowEditDeadline setting.
        /// </summary>
        internal const bool DEFAULT_AllowEditDeadline = true;

        /// <summary>
        /// The default value for the AllowEditDuration setting.
        /// </summary>
        internal const bool DEFAULT_AllowEditDuration = true;

        /// <summary>
        /// The default value for the AllowEditPercentComplete setting.
        /// </summary>
        internal const bool DEFAULT_AllowEditPercentComplete = true;

        /// <summary>
        /// The default value for the AllowEditStartDateTime setting.
        /// </summary>
        internal const bool DEFAULT_AllowEditStartDateTime = true;

        /// <summary>
        /// The default value for the Enabled setting.
        /// </summary>
        internal const bool DEFAULT_Enabled = true;

        /// <summary>
        /// The default value for the ReadOnly setting.
        /// </summary>
        internal const bool DEFAULT_ReadOnly = true;

        /// <summary>
        /// The default value for the AllowedDragActions setting.
        /// </summary>
        internal const BarDragActions DEFAULT_AllowedDragActions = BarDragActions.All;

        /// <summary>
        /// The upper limit of the number of items in the resolved task settings cache.
        /// </summary>
        private const int resolvedTaskSettingsCacheMaxCapacity = 10000;

        /// <summary>
        /// The default value for the <see cref="DisplayAreas"/> property.
        /// </summary>
        private const DisplayAreas DEFAULT_DisplayAreas = Infragistics.Win.UltraWinGanttView.DisplayAreas.GridAndTimeLine;

        /// <summary>
        /// The gestures supported over the panning areas of the control.
        /// </summary>
        private const GestureModes UltraGanttViewGestureModes = (GestureModes)319;

        private static readonly Size defaultSize = new Size(600, 338);

        // Event keys
        private static readonly object EVENT_TimelineColumnHeaderInitializing = new object();
        private static readonly object EVENT_TimelineColumnHeaderToolTipDisplaying = new object();
        private static readonly object EVENT_TimelineDateNavigationButtonClicked = new object();
        private static readonly object EVENT_TimelinePrimaryIntervalChanged = new object();
        private static readonly object EVENT_TimelineVisibleDateTimeRangeChanged = new object();
        private static readonly object EVENT_VerticalSplitterDragging = new object();
        private static readonly object EVENT_VerticalSplitterDragged = new object();
        private static readonly object EVENT_TaskDialogDisplaying = new object();
        private static readonly object EVENT_ContextMenuInitializing = new object();
        private static readonly object EVENT_ResourceParseError = new object();
        private static readonly object EVENT_TaskElementDragging = new object();
        private static readonly object EVENT_TaskElementDragComplete = new object();
        private static readonly object EVENT_TaskToolTipDisplaying = new object();
        private static readonly object EVENT_TaskDeleting = new object();
        private static readonly object EVENT_TaskDeleted = new object();
        private static readonly object EVENT_TaskAdding = new object();
        private static readonly object EVENT_TaskAdded = new object();
        private static readonly object EVENT_ActiveTaskChanging = new object();
        private static readonly object EVENT_ActiveTaskChanged = new object();
        private static readonly object EVENT_CellActivating = new object();
        private static readonly object EVENT_CellActivated = new object();
        private static readonly object EVENT_CellDeactivating = new object();
        private static readonly object EVENT_InitializeTaskGridRow = new object();
        private static readonly object EVENT_CellChange = new object();

        private Infragistics.Shared.UltraLicense license;

        // Force the creation and storage of some objects
        private UltraGanttViewUIElement controlElement;
        private GanttViewEventManager eventManager;
        private GanttViewMetrics metrics;
        private GanttViewUIActionNotifier uIActionNotifier;
        private GanttViewAppearanceManager appearanceManager;
        private GanttViewScrollManager scrollManager;
        private ResizeManager resizeManager;
        private Timeline timeline;

        // Property backing vars
        private int verticalSplitterMinimumResizeWidth = DefaultMinimumPaneWidth;
        private int gridAreaWidth;
        private int verticalSplitterWidth;
        private bool verticalSplitterEnabled = true;
        private GanttViewHorizontalResizeMode horizontalResizeMode = DefaultHorizontalResizeMode;
        private AutoDisplayDefaultContextMenu autoDisplayDefaultContextMenu = DefaultAutoDisplayDefaultContextMenu;
        private AutoDisplayTaskDialog autoDisplayTaskDialog = DefaultAutoDisplayTaskDialog;

        // Storage for child objects
        private TaskManager taskManager;
        private Project project;
        private GanttViewContextMenu defaultContextMenu;
        private GridSettings gridSettings;
        private TaskSettings taskSettings;
        private Dictionary<Task, ResolvedTaskSettings> resolvedTaskSettingsCache;
        private SelectionStrategySingle selectionStrategy_Task;
        private TaskDragManager taskDragManager;

        // Misc member vars
        private ControlArea lastMouseDownArea;
        private AppearanceHolder appearanceHolder;
        private AppearanceHolder verticalSplitterAppearanceHolder;
        private int propertyChangeVersion;
        private string cachedDefaultDateFormat;
        private TimeSpanFormatInfo defaultTimeSpanFormatInfo;
        private DisplayAreas displayAreas = DEFAULT_DisplayAreas;
        private Dictionary<Task, int> rowHeightOverrides;
        private UltraGridRow pendingActiveRow;
        private bool firstDraw;
        private PanGestureInfo panGestureInfo;
        private GanttViewGrid grid;
        private bool isInSynchTaskColumnSettingsVisibility;
        private bool isInSynchGridColumnVisibility;
        private bool isInSynchGridColumnWidth;
        private bool isInSynchTaskColumnSettingsVisiblePosition;
        private bool isInSynchGridColumnProperties;
        private bool isInSynchGridColumnEditor;
        #endregion Member vars

        #region UltraGanttView constructor

        /// <summary>
        /// Initializes a new <see cref="UltraGanttView"/>.
        /// </summary>
        public UltraGanttView() : base()
        {
            // License validation can throw FileNotFoundException when a dependent assembly cannot
            // be found. That case is swallowed, so construction still succeeds and the license
            // field stays null.
            try
            {
                this.license = LicenseManager.Validate(typeof(UltraGanttView), this) as Infragistics.Shared.UltraLicense;
            }
            catch(System.IO.FileNotFoundException)
            {
                // The license validation may fail to locate a dependent assembly; the control still works.
            }
        }
        #endregion UltraGanttView constructor

        #region Events

        /// <summary>
        /// Occurs when a column header of the timeline is initialized.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TimelineColumnHeaderInitializing")]
        public event ColumnHeaderInitializingHandler TimelineColumnHeaderInitializing
        {
            add { this.Events.AddHandler(EVENT_TimelineColumnHeaderInitializing, value); }
            remove { this.Events.RemoveHandler(EVENT_TimelineColumnHeaderInitializing, value); }
        }

        /// <summary>
        /// Raises the <see cref="TimelineColumnHeaderInitializing"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTimelineColumnHeaderInitializing(ColumnHeaderInitializingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            ColumnHeaderInitializingHandler handler = this.Events[EVENT_TimelineColumnHeaderInitializing] as ColumnHeaderInitializingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before the tool tip of a timeline column header is displayed.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TimelineColumnHeaderToolTipDisplaying")]
        public event ColumnHeaderToolTipDisplayingHandler TimelineColumnHeaderToolTipDisplaying
        {
            add { this.Events.AddHandler(EVENT_TimelineColumnHeaderToolTipDisplaying, value); }
            remove { this.Events.RemoveHandler(EVENT_TimelineColumnHeaderToolTipDisplaying, value); }
        }

        /// <summary>
        /// Raises the <see cref="TimelineColumnHeaderToolTipDisplaying"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTimelineColumnHeaderToolTipDisplaying(ColumnHeaderToolTipDisplayingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            ColumnHeaderToolTipDisplayingHandler handler = this.Events[EVENT_TimelineColumnHeaderToolTipDisplaying] as ColumnHeaderToolTipDisplayingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs when a date navigation button of the timeline is clicked.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TimelineDateNavigationButtonClicked")]
        public event DateNavigationButtonClickedHandler TimelineDateNavigationButtonClicked
        {
            add { this.Events.AddHandler(EVENT_TimelineDateNavigationButtonClicked, value); }
            remove { this.Events.RemoveHandler(EVENT_TimelineDateNavigationButtonClicked, value); }
        }

        /// <summary>
        /// Raises the <see cref="TimelineDateNavigationButtonClicked"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTimelineDateNavigationButtonClicked(DateNavigationButtonClickedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            DateNavigationButtonClickedHandler handler = this.Events[EVENT_TimelineDateNavigationButtonClicked] as DateNavigationButtonClickedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs when the primary interval of the timeline changes.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TimelinePrimaryIntervalChanged")]
        public event PrimaryIntervalChangedHandler TimelinePrimaryIntervalChanged
        {
            add { this.Events.AddHandler(EVENT_TimelinePrimaryIntervalChanged, value); }
            remove { this.Events.RemoveHandler(EVENT_TimelinePrimaryIntervalChanged, value); }
        }

        /// <summary>
        /// Raises the <see cref="TimelinePrimaryIntervalChanged"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTimelinePrimaryIntervalChanged(PrimaryIntervalChangedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            PrimaryIntervalChangedHandler handler = this.Events[EVENT_TimelinePrimaryIntervalChanged] as PrimaryIntervalChangedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs when the visible date and time range of the timeline changes.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TimelineVisibleDateTimeRangeChanged")]
        public event VisibleDateTimeRangeChangedHandler TimelineVisibleDateTimeRangeChanged
        {
            add { this.Events.AddHandler(EVENT_TimelineVisibleDateTimeRangeChanged, value); }
            remove { this.Events.RemoveHandler(EVENT_TimelineVisibleDateTimeRangeChanged, value); }
        }

        /// <summary>
        /// Raises the <see cref="TimelineVisibleDateTimeRangeChanged"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTimelineVisibleDateTimeRangeChanged(VisibleDateTimeRangeChangedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            VisibleDateTimeRangeChangedHandler handler = this.Events[EVENT_TimelineVisibleDateTimeRangeChanged] as VisibleDateTimeRangeChangedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs while the vertical splitter is being dragged.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_VerticalSplitterDragging")]
        public event VerticalSplitterDraggingHandler VerticalSplitterDragging
        {
            add { this.Events.AddHandler(EVENT_VerticalSplitterDragging, value); }
            remove { this.Events.RemoveHandler(EVENT_VerticalSplitterDragging, value); }
        }

        /// <summary>
        /// Raises the <see cref="VerticalSplitterDragging"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnVerticalSplitterDragging(VerticalSplitterDraggingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            VerticalSplitterDraggingHandler handler = this.Events[EVENT_VerticalSplitterDragging] as VerticalSplitterDraggingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs after the vertical splitter has been dragged.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_VerticalSplitterDragged")]
        public event VerticalSplitterDraggedHandler VerticalSplitterDragged
        {
            add { this.Events.AddHandler(EVENT_VerticalSplitterDragged, value); }
            remove { this.Events.RemoveHandler(EVENT_VerticalSplitterDragged, value); }
        }

        /// <summary>
        /// Raises the <see cref="VerticalSplitterDragged"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnVerticalSplitterDragged(VerticalSplitterDraggedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            VerticalSplitterDraggedHandler handler = this.Events[EVENT_VerticalSplitterDragged] as VerticalSplitterDraggedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before the task dialog is displayed.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TaskDialogDisplaying")]
        public event TaskDialogDisplayingHandler TaskDialogDisplaying
        {
            add { this.Events.AddHandler(EVENT_TaskDialogDisplaying, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskDialogDisplaying, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskDialogDisplaying"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskDialogDisplaying(TaskDialogDisplayingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskDialogDisplayingHandler handler = this.Events[EVENT_TaskDialogDisplaying] as TaskDialogDisplayingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before the default context menu is displayed.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_ContextMenuInitializing")]
        public event ContextMenuInitializingHandler ContextMenuInitializing
        {
            add { this.Events.AddHandler(EVENT_ContextMenuInitializing, value); }
            remove { this.Events.RemoveHandler(EVENT_ContextMenuInitializing, value); }
        }

        /// <summary>
        /// Raises the <see cref="ContextMenuInitializing"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnContextMenuInitializing(ContextMenuInitializingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            ContextMenuInitializingHandler handler = this.Events[EVENT_ContextMenuInitializing] as ContextMenuInitializingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs when the resources text of a task cannot be parsed.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_ResourceParseError")]
        public event ResourceParseErrorHandler ResourceParseError
        {
            add { this.Events.AddHandler(EVENT_ResourceParseError, value); }
            remove { this.Events.RemoveHandler(EVENT_ResourceParseError, value); }
        }

        /// <summary>
        /// Raises the <see cref="ResourceParseError"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnResourceParseError(ResourceParseErrorEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            ResourceParseErrorHandler handler = this.Events[EVENT_ResourceParseError] as ResourceParseErrorHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs while a task element is being dragged.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TaskElementDragging")]
        public event TaskElementDraggingHandler TaskElementDragging
        {
            add { this.Events.AddHandler(EVENT_TaskElementDragging, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskElementDragging, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskElementDragging"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskElementDragging(TaskElementDraggingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskElementDraggingHandler handler = this.Events[EVENT_TaskElementDragging] as TaskElementDraggingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs when dragging a task element has completed.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TaskElementDragComplete")]
        public event TaskElementDragCompleteHandler TaskElementDragComplete
        {
            add { this.Events.AddHandler(EVENT_TaskElementDragComplete, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskElementDragComplete, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskElementDragComplete"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskElementDragComplete(TaskElementDragCompleteEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskElementDragCompleteHandler handler = this.Events[EVENT_TaskElementDragComplete] as TaskElementDragCompleteHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before the tool tip of a task is displayed.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TaskToolTipDisplaying")]
        public event TaskToolTipDisplayingHandler TaskToolTipDisplaying
        {
            add { this.Events.AddHandler(EVENT_TaskToolTipDisplaying, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskToolTipDisplaying, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskToolTipDisplaying"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskToolTipDisplaying(TaskToolTipDisplayingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskToolTipDisplayingHandler handler = this.Events[EVENT_TaskToolTipDisplaying] as TaskToolTipDisplayingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before a task is deleted.
        /// </summary>
        [LocalizedDescription("UltraGanttView_TaskDeleting")]
        public event TaskDeletingHandler TaskDeleting
        {
            add { this.Events.AddHandler(EVENT_TaskDeleting, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskDeleting, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskDeleting"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskDeleting(TaskDeletingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskDeletingHandler handler = this.Events[EVENT_TaskDeleting] as TaskDeletingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs after a task has been deleted.
        /// </summary>
        [LocalizedDescription("UltraGanttView_TaskDeleted")]
        public event TaskDeletedHandler TaskDeleted
        {
            add { this.Events.AddHandler(EVENT_TaskDeleted, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskDeleted, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskDeleted"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskDeleted(TaskDeletedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskDeletedHandler handler = this.Events[EVENT_TaskDeleted] as TaskDeletedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before a task is added.
        /// </summary>
        [LocalizedDescription("UltraGanttView_TaskAdding")]
        public event TaskAddingHandler TaskAdding
        {
            add { this.Events.AddHandler(EVENT_TaskAdding, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskAdding, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskAdding"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskAdding(TaskAddingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskAddingHandler handler = this.Events[EVENT_TaskAdding] as TaskAddingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs after a task has been added.
        /// </summary>
        [LocalizedDescription("UltraGanttView_TaskAdded")]
        public event TaskAddedHandler TaskAdded
        {
            add { this.Events.AddHandler(EVENT_TaskAdded, value); }
            remove { this.Events.RemoveHandler(EVENT_TaskAdded, value); }
        }

        /// <summary>
        /// Raises the <see cref="TaskAdded"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnTaskAdded(TaskAddedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            TaskAddedHandler handler = this.Events[EVENT_TaskAdded] as TaskAddedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before the active task changes.
        /// </summary>
        [LocalizedDescription("UltraGanttView_ActiveTaskChanging")]
        public event ActiveTaskChangingHandler ActiveTaskChanging
        {
            add { this.Events.AddHandler(EVENT_ActiveTaskChanging, value); }
            remove { this.Events.RemoveHandler(EVENT_ActiveTaskChanging, value); }
        }

        /// <summary>
        /// Raises the <see cref="ActiveTaskChanging"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnActiveTaskChanging(ActiveTaskChangingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            ActiveTaskChangingHandler handler = this.Events[EVENT_ActiveTaskChanging] as ActiveTaskChangingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs after the active task has changed.
        /// </summary>
        [LocalizedDescription("UltraGanttView_ActiveTaskChanged")]
        public event ActiveTaskChangedHandler ActiveTaskChanged
        {
            add { this.Events.AddHandler(EVENT_ActiveTaskChanged, value); }
            remove { this.Events.RemoveHandler(EVENT_ActiveTaskChanged, value); }
        }

        /// <summary>
        /// Raises the <see cref="ActiveTaskChanged"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnActiveTaskChanged(ActiveTaskChangedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            ActiveTaskChangedHandler handler = this.Events[EVENT_ActiveTaskChanged] as ActiveTaskChangedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before a grid cell is activated.
        /// </summary>
        [LocalizedDescription("UltraGanttView_CellActivating")]
        public event CellActivatingHandler CellActivating
        {
            add { this.Events.AddHandler(EVENT_CellActivating, value); }
            remove { this.Events.RemoveHandler(EVENT_CellActivating, value); }
        }

        /// <summary>
        /// Raises the <see cref="CellActivating"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnCellActivating(CellActivatingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            CellActivatingHandler handler = this.Events[EVENT_CellActivating] as CellActivatingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs after a grid cell has been activated.
        /// </summary>
        [LocalizedDescription("UltraGanttView_CellActivated")]
        public event CellActivatedHandler CellActivated
        {
            add { this.Events.AddHandler(EVENT_CellActivated, value); }
            remove { this.Events.RemoveHandler(EVENT_CellActivated, value); }
        }

        /// <summary>
        /// Raises the <see cref="CellActivated"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnCellActivated(CellActivatedEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            CellActivatedHandler handler = this.Events[EVENT_CellActivated] as CellActivatedHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs before the active grid cell is deactivated.
        /// </summary>
        [LocalizedDescription("UltraGanttView_CellDeactivating")]
        public event CellDeactivatingHandler CellDeactivating
        {
            add { this.Events.AddHandler(EVENT_CellDeactivating, value); }
            remove { this.Events.RemoveHandler(EVENT_CellDeactivating, value); }
        }

        /// <summary>
        /// Raises the <see cref="CellDeactivating"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnCellDeactivating(CellDeactivatingEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            CellDeactivatingHandler handler = this.Events[EVENT_CellDeactivating] as CellDeactivatingHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs when a grid row representing a task is initialized.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_InitializeTaskGridRow")]
        public event InitializeTaskGridRowHandler InitializeTaskGridRow
        {
            add { this.Events.AddHandler(EVENT_InitializeTaskGridRow, value); }
            remove { this.Events.RemoveHandler(EVENT_InitializeTaskGridRow, value); }
        }

        /// <summary>
        /// Raises the <see cref="InitializeTaskGridRow"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnInitializeTaskGridRow(InitializeTaskGridRowEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            InitializeTaskGridRowHandler handler = this.Events[EVENT_InitializeTaskGridRow] as InitializeTaskGridRowHandler;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Occurs when the value of the active grid cell is changed by the user.
        /// </summary>
        [LocalizedDescription("UltraGanttView_CellChange")]
        public event CellChangeHandler CellChange
        {
            add { this.Events.AddHandler(EVENT_CellChange, value); }
            remove { this.Events.RemoveHandler(EVENT_CellChange, value); }
        }

        /// <summary>
        /// Raises the <see cref="CellChange"/> event.
        /// </summary>
        /// <param name="e">The event data.</param>
        protected internal virtual void OnCellChange(CellChangeEventArgs e)
        {
            if (e == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_59"), SR.GetString("LE_V2_Exception_138"));

            CellChangeHandler handler = this.Events[EVENT_CellChange] as CellChangeHandler;
            if (handler != null)
                handler(this, e);
        }

        #endregion Events

        #region Public properties

        #region About

        /// <summary>
        /// Displays the About dialog at design time.
        /// </summary>
        [DesignOnly(true)]
        [LocalizedDescription("LD_UltraGanttView_P_About")]
        [LocalizedCategory("LC_Design")]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [ParenthesizePropertyName(true)]
        [Editor(typeof(AboutDialogEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public object About
        {
            get { return null; }
        }

        Infragistics.Shared.UltraLicense IUltraLicensedComponent.License
        {
            get { return this.license; }
        }

        #endregion About

        #region ActiveTask

        /// <summary>
        /// Returns or sets the currently active <see cref="Task"/>.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// If this value is not null, it must specify a task in the <see cref="Project"/> or
        /// <see cref="UltraScheduleControlBase.CalendarInfo"/> associated with this view.
        /// </para>
        /// </remarks>
        /// <seealso cref="ActiveTaskChanging"/>
        /// <seealso cref="ActiveTaskChanged"/>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Task ActiveTask
        {
            get
            {
                // A row stored before the first paint takes precedence over the grid's active row.
                // Until the control draws, the grid has not activated that row yet, so the getter
                // would otherwise report the old task.
                UltraGridRow activeRow = this.pendingActiveRow != null ? this.pendingActiveRow : this.Grid.ActiveRow;

                TaskProxy taskProxy = activeRow != null ? activeRow.ListObject as TaskProxy : null;
                return taskProxy == null
                    ? null
                    : taskProxy.Task;
            }

            set
            {
                this.SetActiveTask(value, true);
            }
        }

        /// <summary>
        /// Returns false when the change was refused or deferred: the edit could not be committed,
        /// the row at the task's position holds another task, activation waits for the first paint,
        /// or the grid cancelled activation. Returns true when the task changed or was already
        /// active. ISelectionManager.ActivateItem negates this result.
        /// </summary>
        internal bool SetActiveTask(Task value, bool notify)
        {
            // The pending row is dropped first so ActiveTask below reads the grid's real active
            // row. Each call also supersedes any earlier deferred activation.
            this.GetPendingActiveRow(true);
            Task oldValue = this.ActiveTask;
            if (value != oldValue)
            {
                GanttViewGrid grid = this.Grid;
                if (value == null)
                {
                    if (grid.ActiveCell != null)
                    {
                        // If the cell cannot exit edit mode, don't proceed.
                        if (grid.ActiveCell.ExitEditMode(false, false))
                            return false;
                    }
                    grid.ActiveRow = null;
                }
                else
                {
                    Project valueProject = value.Project;
                    // Only tasks of the displayed project can be activated. A task with no
                    // project, or with another project, throws.
                    if (valueProject == null || !this.Project.Equals(valueProject))
                    {
                        throw new Exception(SR.GetString("UltraGanttView_Exception_ActiveTaskNotAssociated", value));
                    }

                    // Collapsed ancestors would hide the row. Expanding them first makes the
                    // task's row index valid in the flat row list.
                    value.ExpandAllAncestors();
                    // RowNumber is 1-based and grid rows are 0-based, so RowNumber 5 maps to
                    // rows[4]. An index outside the rows leaves the grid untouched but still
                    // notifies.
                    int taskIndex = value.RowNumber - 1;
                    RowsCollection rows = grid.Rows;
                    if (taskIndex >= 0 && taskIndex < rows.Count)
                    {
                        UltraGridRow row = rows[taskIndex];
                        TaskProxy taskProxy = row.ListObject as TaskProxy;
                        if (taskProxy.Task == null || !taskProxy.Task.Equals(value))
                        {
                            // We don't need to notify prop change if we don't update the active row
                            return false;
                        }

                        // Before the first paint the row is only remembered. OnPaint activates it
                        // later, and no property change is raised now.
                        if (!this.FirstDraw)
                        {
                            // The control has not been painted yet, so the row is activated
                            // after the first paint.
                            this.pendingActiveRow = row;
                            return false;
                        }

                        // Activate returns true when the activation was cancelled.
                        if (row.Activate())
                            return false;
                    }
                }

                if (notify)
                    this.NotifyPropChange(GanttViewPropertyIds.ActiveTask);

                return true;
            }

            return true;
        }

        internal UltraGridRow GetPendingActiveRow(bool dereference)
        {
            UltraGridRow row = this.pendingActiveRow;

            if (dereference)
                this.pendingActiveRow = null;

            return row;
        }
        #endregion ActiveTask

        #region ActiveField
        /// <summary>
        /// Returns or sets the currently active <see cref="TaskField"/>.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public TaskField? ActiveField
        {
            get
            {
                if (this.Grid.ActiveCell == null)
                    return null;

                string key = this.grid.ActiveCell.Column.Key;
                TaskField taskField;
                bool found = GridSettings.TaskFieldsDictionary.TryGetValue(key, out taskField);
                if (found)
                    return taskField;
                else
                    return TaskField.Unknown;
            }

            set
            {
                if (this.ActiveTask == null) { return; }

                if (value == null)
                {
                    this.Grid.ActiveCell = null;
                    return;
                }

                this.grid.ActiveCell = this.grid.ActiveRow.Cells[value.ToString()];
            }
        }
        #endregion ActiveField

        #region ActiveFieldKey

        /// <summary>
        /// Returns or sets the key of the currently active <see cref="TaskField"/>.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string ActiveFieldKey
        {
            get
            {
                if (this.Grid.ActiveCell == null)
                    return null;

                return this.grid.ActiveCell.Column.Key;
            }

            set
            {
                if (this.ActiveTask == null) { return; }

                if (value == null)
                {
                    this.Grid.ActiveCell = null;
                    return;
                }

                this.grid.ActiveCell = this.grid.ActiveRow.Cells[value.ToString()];
            }
        }

        #endregion ActiveFieldKey

        #region AutoDisplayDefaultContextMenu

        /// <summary>
        /// Specifies where <see cref="UltraGanttView"/> should automatically display the context menu associate with the view.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_AutoDisplayDefaultContextMenu")]
        [LocalizedCategory("LC_UserInteraction")]
        public AutoDisplayDefaultContextMenu AutoDisplayDefaultContextMenu
        {
            get
            {
                return this.autoDisplayDefaultContextMenu;
            }

            set
            {
                if (value != this.autoDisplayDefaultContextMenu)
                {
                    this.autoDisplayDefaultContextMenu = value;
                    this.NotifyPropChange(GanttViewPropertyIds.AutoDisplayDefaultContextMenu);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="AutoDisplayDefaultContextMenu"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="AutoDisplayDefaultContextMenu"/>
        /// <seealso cref="ResetAutoDisplayDefaultContextMenu"/>
        protected internal bool ShouldSerializeAutoDisplayDefaultContextMenu() { return this.autoDisplayDefaultContextMenu != AutoDisplayDefaultContextMenu.GridArea; }

        /// <summary>
        /// Resets <see cref="AutoDisplayDefaultContextMenu"/> to its default value. 
        /// </summary>
        /// <seealso cref="AutoDisplayDefaultContextMenu"/>
        /// <seealso cref="ShouldSerializeAutoDisplayDefaultContextMenu"/>
        public void ResetAutoDisplayDefaultContextMenu() { this.AutoDisplayDefaultContextMenu = DefaultAutoDisplayDefaultContextMenu; }


        #endregion AutoDisplayDefaultContextMenu

        #region Appearance

        /// <summary>
        /// Returns or sets the appearance of the <see cref="UltraGanttView"/>.
        /// </summary>
        /// <remarks>
        /// <p class="body">Returns an <see cref="Infragistics.Win.AppearanceBase"/> object that controls 
        /// the image and colors that will be used to display the <see cref="UltraGanttView"/>.</p>
        /// </remarks>
        [LocalizedDescription("LD_UltraGanttView_P_Appearance")]
        [LocalizedCategory("LC_Appearance")]
        public AppearanceBase Appearance
        {
            get
            {
                if (null == this.appearanceHolder)
                {
                    this.appearanceHolder = new AppearanceHolder();

                    // Listen for changes in the object.
                    this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                if (null == this.appearanceHolder.Collection)
                    this.appearanceHolder.Collection = this.Appearances;

                return this.appearanceHolder.Appearance;
            }

            set
            {
                if (this.appearanceHolder == null)
                {
                    this.appearanceHolder = new AppearanceHolder();

                    // Listen for changes in the object.
                    this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                if (this.appearanceHolder.Collection == null)
                    this.appearanceHolder.Collection = this.Appearances;

                if (value != this.appearanceHolder.Appearance)
                {
                    this.appearanceHolder.Appearance = value;
                    this.NotifyPropChange(GanttViewPropertyIds.Appearance);
                }
            }
        }

        /// <summary>
        /// This method is useful for property browsers in user interface designers.
        /// Returns true if the Appearance property should be persisted in code gen.
        /// </summary>
        /// <returns>True if the contents of the Appearance property should be persisted.</returns>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected internal bool ShouldSerializeAppearance()
        {
            return (null != this.appearanceHolder &&
                this.appearanceHolder.HasAppearance &&
                this.appearanceHolder.ShouldSerialize());
        }

        /// <summary>
        /// Resets the <see cref="Appearance"/> to its default state.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAppearance()
        {
            if (this.appearanceHolder != null)
            {
                this.appearanceHolder.Reset();
                this.NotifyPropChange(GanttViewPropertyIds.Appearance);
            }
        }

        #endregion Appearance

        #region AutoDisplayTaskDialog

        /// <summary>
        /// Specifies where <see cref="UltraGanttView"/> should automatically display the task dialog.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_AutoDisplayTaskDialog")]
        [LocalizedCategory("LC_UserInteraction")]
        public AutoDisplayTaskDialog AutoDisplayTaskDialog
        {
            get
            {
                return this.autoDisplayTaskDialog;
            }

            set
            {
                if (value != this.autoDisplayTaskDialog)
                {
                    this.autoDisplayTaskDialog = value;
                    this.NotifyPropChange(GanttViewPropertyIds.AutoDisplayTaskDialog);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="AutoDisplayTaskDialog"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="AutoDisplayTaskDialog"/>
        /// <seealso cref="ResetAutoDisplayTaskDialog"/>
        protected internal bool ShouldSerializeAutoDisplayTaskDialog() { return this.autoDisplayTaskDialog != AutoDisplayTaskDialog.GridArea; }

        /// <summary>
        /// Resets <see cref="AutoDisplayTaskDialog"/> to its default value. 
        /// </summary>
        /// <seealso cref="AutoDisplayTaskDialog"/>
        /// <seealso cref="ShouldSerializeAutoDisplayTaskDialog"/>
        public void ResetAutoDisplayTaskDialog() { this.AutoDisplayTaskDialog = DefaultAutoDisplayTaskDialog; }


        #endregion AutoDisplayTaskDialog

        #region ChartAreaWidth

        /// <summary>
        /// Returns or sets the width of the chart area.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Typically this value does not need to be set because it is adjusted when the <see cref="VerticalSplitterEnabled"/> 
        /// equals true and the user drags the splitter between the grid area and chart area. 
        /// </para>
        /// </remarks>
        /// <value>
        /// <para class="body">
        /// An <b>int</b> that specifies the width of the <see cref="UltraGanttView"/> chart area.
        /// </para>
        /// </value>
        [LocalizedDescription("LD_UltraGanttView_ChartAreaWidth")]
        [LocalizedCategory("LC_Misc")]
        public int ChartAreaWidth
        {
            get
            {

                return this.ResizeManager.ChartAreaWidth;
            }

            set
            {
                ResizeManager resizeManager = this.ResizeManager;
                int current = resizeManager.ChartAreaWidth;

                if (value != current)
                {
                    // The resize manager takes a splitter movement, not a width. Shrinking the
                    // chart from 300 to 250 gives delta 50, which moves the splitter 50 pixels
                    // right and widens the grid. The grid setter uses value - current instead.
                    int delta = current - value;
                    resizeManager.ProcessSplitterResize(delta, GanttViewSplitterDragPhase.Ending, 0, true);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="ChartAreaWidth"/> property should be serialized.
        /// </summary>
        /// <returns>Always false.</returns>
        /// <seealso cref="ChartAreaWidth"/>
        /// <seealso cref="ResetChartAreaWidth"/>
        protected internal bool ShouldSerializeChartAreaWidth() { return false; }

        /// <summary>
        /// Resets <see cref="ChartAreaWidth"/> to its default value. 
        /// </summary>
        /// <seealso cref="ChartAreaWidth"/>
        /// <seealso cref="ShouldSerializeChartAreaWidth"/>
        public void ResetChartAreaWidth() { this.ChartAreaWidth = 0; }


        #endregion ChartAreaWidth

        #region ChartAreaWidthResolved

        /// <summary>
        /// Returns the resolved value of the <see cref="UltraGanttView.ChartAreaWidth"/> property.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int ChartAreaWidthResolved
        {
            get
            {
                DisplayAreas displayAreas = this.DisplayAreas;
                switch (displayAreas)
                {
                    case DisplayAreas.GridAndTimeLine:
                        return this.ChartAreaWidth;

                    case DisplayAreas.TimelineOnly:
                        {
                            GanttViewMetrics metrics = this.Metrics;
                            // With only the timeline shown, it takes the whole client width minus
                            // the vertical scroll bar. A 600-pixel control with a 17-pixel scroll
                            // bar gives 583.
                            int chartAreaWidth = metrics.GetControlSize(false).Width - this.Metrics.VerticalScrollBarWidth;
                            return chartAreaWidth;
                        }
                    case DisplayAreas.GridOnly:
                        return 0;

                    default:
                        return this.ChartAreaWidth;
                }
            }
        }

        #endregion ChartAreaWidthResolved

        #region DisplayAreas

        /// <summary>
        /// Gets/sets a value that determines which portions of the Gantt chart UI are displayed.
        /// </summary>
        /// <value>The <see cref="DisplayAreas"/> of the Gantt chart UI.</value>
        /// <remarks>
        /// The active cell exits edit mode when <see cref="DisplayAreas"/> is
        /// set to <see cref="Infragistics.Win.UltraWinGanttView.DisplayAreas.TimelineOnly"/> to
        /// avoid situations in which the editor is still in edit mode but cannot receive focus.
        /// </remarks>
        [LocalizedDescription("LD_UltraGanttView_DisplayAreas")]
        [LocalizedCategory("LC_Misc")]
        public DisplayAreas DisplayAreas
        {
            get
            {
                return this.displayAreas;
            }
            
            set
            {
                if (this.displayAreas == value)
                    return;

                // Throw if enum is out of range.
                GanttViewUtilities.ValidateEnum("DisplayAreas", typeof(DisplayAreas), value);

                // The field is written before the grid leaves edit mode and the widths are
                // resolved, because both read DisplayAreas.
                this.displayAreas = value;

                // The grid is hidden, so the editor must not stay in edit mode.
                if (this.displayAreas == DisplayAreas.TimelineOnly)
                    this.Grid.ExitEditMode();

                // May need to dispose the resize manager
                if (this.displayAreas == Infragistics.Win.UltraWinGanttView.DisplayAreas.GridAndTimeLine)
                {
                    // With both areas shown, the resize manager is dropped and recreated on demand
                    // from the current widths. With a single area, it is given the resolved
                    // full-width and zero widths now.
                    if (this.resizeManager != null)
                    {
                        this.resizeManager.Dispose();
                        this.resizeManager = null;
                    }
                }
                else
                {
                    this.ResizeManager.SetWidths(this.GridAreaWidthResolved, this.ChartAreaWidthResolved, false, false);
                }

                this.NotifyPropChange(GanttViewPropertyIds.DisplayAreas);

                this.ScrollManager.DirtyMetrics();

                // Need to redo the element tree, because its structure is partly determined by
                // whether the grid or timeline is visible.
                this.UIElement.DirtyChildElements();
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="DisplayAreas"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="DisplayAreas"/>
        /// <seealso cref="ResetDisplayAreas"/>
        protected internal bool ShouldSerializeDisplayAreas() { return this.displayAreas != DEFAULT_DisplayAreas; }

        /// <summary>
        /// Resets <see cref="DisplayAreas"/> to its default value. 
        /// </summary>
        /// <seealso cref="DisplayAreas"/>
        /// <seealso cref="ShouldSerializeDisplayAreas"/>
        public void ResetDisplayAreas() { this.DisplayAreas = DEFAULT_DisplayAreas; }

        #endregion DisplayAreas

        #region EventManager

        /// <summary>
        /// Gets the <see cref="UltraGanttView"/> instance that provides methods for controlling and optimizing events
        /// and event handlers.
        /// </summary>
        /// <value>
        /// <p class="body">
        /// A <see cref="GanttViewEventManager"/> object that provides methods for controlling events and event handlers.
        /// </p>
        /// </value>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public GanttViewEventManager EventManager
        {
            get
            {
                if (this.eventManager == null)
                    this.eventManager = new GanttViewEventManager(this);

                return this.eventManager;
            }
        }
        #endregion EventManager

        #region GridAreaWidth

        /// <summary>
        /// Returns or sets the width of the grid area.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Typically this value does not need to be set because it is adjusted when the <see cref="VerticalSplitterEnabled"/> 
        /// equals true and the user drags the splitter between the grid and chart areas. 
        /// </para>
        /// </remarks>
        /// <value>
        /// <para class="body">
        /// An <b>int</b> that specifies the width of the <see cref="UltraGanttView"/> grid area.
        /// </para>
        /// </value>
        [LocalizedDescription("LD_UltraGanttView_GridAreaWidth")]
        [LocalizedCategory("LC_Misc")]
        public int GridAreaWidth
        {
            get
            {
                return this.gridAreaWidth;
            }

            set
            {
                this.SetGridAreaWidthHelper(value, this.IsInitializing, true);
            }
        }

        private void SetGridAreaWidthHelper(int value, bool isInitializing, bool notify)
        {
            // During initialization the value is only stored. OnEndInit replays it through the
            // resize manager once the other settings are loaded.
            if (isInitializing)
            {
                this.gridAreaWidth = value;
            }
            else
            {
                ResizeManager resizeManager = this.ResizeManager;
                int current = resizeManager.GridAreaWidth;

                if (value != current)
                {
                    int delta = value - current;
                    resizeManager.ProcessSplitterResize(delta, GanttViewSplitterDragPhase.Ending, 0, notify);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="GridAreaWidth"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="GridAreaWidth"/>
        /// <seealso cref="ResetGridAreaWidth"/>
        protected internal bool ShouldSerializeGridAreaWidth()
        {
            return this.gridAreaWidth > 0;
        }

        /// <summary>
        /// Resets <see cref="GridAreaWidth"/> to its default value. 
        /// </summary>
        /// <seealso cref="GridAreaWidth"/>
        /// <seealso cref="ShouldSerializeGridAreaWidth"/>
        public void ResetGridAreaWidth() { this.GridAreaWidth = 0; }

        internal void SetGridAreaWidth(int value, bool notify)
        {
            if (value != this.gridAreaWidth)
            {
                this.gridAreaWidth = value;
                this.NotifyPropChange(GanttViewPropertyIds.GridAreaWidth);
            }
        }

        #endregion GridAreaWidth

        #region GridAreaWidthResolved
        /// <summary>
        /// Returns the resolved value of the <see cref="UltraGanttView.GridAreaWidth"/> property.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int GridAreaWidthResolved
        {
            get
            {
                DisplayAreas displayAreas = this.DisplayAreas;
                switch (displayAreas)
                {
                    case DisplayAreas.GridAndTimeLine:
                        return this.GridAreaWidth;

                    case DisplayAreas.TimelineOnly:
                        return 0;

                    case DisplayAreas.GridOnly:
                        {
                            GanttViewMetrics metrics = this.Metrics;
                            // With only the grid shown, it takes the whole client width minus the
                            // vertical scroll bar.
                            int gridAreaWidth = metrics.GetControlSize(false).Width - this.Metrics.VerticalScrollBarWidth;
                            return gridAreaWidth;
                        }

                    default:
                        return this.GridAreaWidth;
                }
            }
        }

        #endregion GridAreaWidthResolved

        #region GridSettings

        /// <summary>
        /// Returns an object containing common settings for the grid (on the left side of UltraGanttView). 
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_GridSettings")]
        [LocalizedCategory("LC_Behavior")]
        [TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public GridSettings GridSettings
        {
            get
            {
                if (this.gridSettings == null)
                {
                    this.gridSettings = new GridSettings(this.Appearances,this);
                    this.gridSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.gridSettings;
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="GridSettings"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="GridSettings"/>
        /// <seealso cref="ResetGridSettings"/>
        protected internal bool ShouldSerializeGridSettings() { return null != this.gridSettings && this.gridSettings.ShouldSerialize(); }

        /// <summary>
        /// Resets <see cref="GridSettings"/> to its default value. 
        /// </summary>
        /// <seealso cref="GridSettings"/>
        /// <seealso cref="ShouldSerializeGridSettings"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetGridSettings() 
        {
            if (this.gridSettings != null)
                this.gridSettings.Reset();
        }
        #endregion GridSettings

        #region HorizontalResizeMode

        /// <summary>
        /// Gets/sets the horizontal resize mode of the timeline area.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_HorizontalResizeMode")]
        [LocalizedCategory("LC_UserInteraction")]
        public GanttViewHorizontalResizeMode HorizontalResizeMode
        {
            get
            {
                return this.horizontalResizeMode;
            }

            set
            {
                if (value != this.horizontalResizeMode)
                {
                    this.horizontalResizeMode = value;
                    this.NotifyPropChange(GanttViewPropertyIds.HorizontalResizeMode);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="HorizontalResizeMode"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="HorizontalResizeMode"/>
        /// <seealso cref="ResetHorizontalResizeMode"/>
        protected internal bool ShouldSerializeHorizontalResizeMode() { return this.horizontalResizeMode != DefaultHorizontalResizeMode; }

        /// <summary>
        /// Resets <see cref="HorizontalResizeMode"/> to its default value. 
        /// </summary>
        /// <seealso cref="HorizontalResizeMode"/>
        /// <seealso cref="ShouldSerializeHorizontalResizeMode"/>
        public void ResetHorizontalResizeMode() { this.HorizontalResizeMode = DefaultHorizontalResizeMode; }


        #endregion HorizontalResizeMode

        #region Project

        /// <summary>
        /// Gets/sets a <see cref="UltraWinSchedule.Project"/>.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Project Project
        {
            get
            {
                return this.project == null ? this.CalendarInfo.Projects.UnassignedProject : this.project;
            }
            set
            {
                if (value != this.Project)
                {
                    if (null != value && value.CalendarInfo != this.CalendarInfo)
                        throw new Exception("UltraGanttView_Exception_CannotAssignUnassociatedProject");

                    this.project = value;
                    if (this.taskManager != null)
                    {
                        this.taskManager.OnProjectChanged(this.Project);
                    }

                    // Clear the resolved task settings cache, since the
                    // tasks contained within are no longer relevant.
                    this.ClearResolvedTaskSettingsCache(false);

                    Project project = this.Project;
                    if (project != null)
                        this.EnsureDateTimeVisible(project.StartDate, true);

                    this.NotifyPropChange(TaskPropertyIds.Project);
                }
            }
        }
        #endregion Project

        #region VerticalSplitterAppearance

        /// <summary>
        /// Returns or sets the appearance of the vertical splitter between the grid area and chart area of <see cref="UltraGanttView"/>.
        /// </summary>
        /// <remarks>
        /// <p class="body">Returns an <see cref="Infragistics.Win.AppearanceBase"/> object that controls 
        /// the image and colors that will be used to display the vertical splitter.</p>
        /// </remarks>
        [LocalizedDescription("LD_UltraGanttView_VerticalSplitterAppearance")]
        [LocalizedCategory("LC_Appearance")]
        public AppearanceBase VerticalSplitterAppearance
        {
            get
            {
                if (null == this.verticalSplitterAppearanceHolder)
                {
                    this.verticalSplitterAppearanceHolder = new AppearanceHolder();

                    // Listen for changes in the object.
                    this.verticalSplitterAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                if (null == this.verticalSplitterAppearanceHolder.Collection)
                    this.verticalSplitterAppearanceHolder.Collection = this.Appearances;

                return this.verticalSplitterAppearanceHolder.Appearance;
            }

            set
            {
                if (this.verticalSplitterAppearanceHolder == null)
                {
                    this.verticalSplitterAppearanceHolder = new AppearanceHolder();

                    // Listen for changes in the object.
                    this.verticalSplitterAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                if (this.verticalSplitterAppearanceHolder.Collection == null)
                    this.verticalSplitterAppearanceHolder.Collection = this.Appearances;

                if (value != this.verticalSplitterAppearanceHolder.Appearance)
                {
                    this.verticalSplitterAppearanceHolder.Appearance = value;
                    this.NotifyPropChange(GanttViewPropertyIds.Appearance);
                }
            }
        }

        /// <summary>
        /// This method is useful for property browsers in user interface designers.
        /// Returns true if the VerticalSplitterAppearance property should be persisted in code gen.
        /// </summary>
        /// <returns>True if the contents of the VerticalSplitterAppearance property should be persisted.</returns>
        protected internal bool ShouldSerializeVerticalSplitterAppearance()
        {
            return (null != this.verticalSplitterAppearanceHolder &&
                this.verticalSplitterAppearanceHolder.HasAppearance &&
                this.verticalSplitterAppearanceHolder.Appearance.ShouldSerialize());
        }

        /// <summary>
        /// Resets the <see cref="VerticalSplitterAppearance"/> to its default state.
        /// </summary>
        public void ResetVerticalSplitterAppearance()
        {
            if (this.verticalSplitterAppearanceHolder != null)
            {
                this.verticalSplitterAppearanceHolder.Reset();
                this.NotifyPropChange(GanttViewPropertyIds.VerticalSplitterAppearance);
            }
        }

        #endregion VerticalSplitterAppearance

        #region VerticalSplitterEnabled

        /// <summary>
        /// Returns or sets whether the user can drag the splitter between the grid area and chart area.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_VerticalSplitterEnabled")]
        [LocalizedCategory("LC_UserInteraction")]
        public bool VerticalSplitterEnabled
        {
            get
            {
                return this.verticalSplitterEnabled;
            }

            set
            {
                if (value != this.verticalSplitterEnabled)
                {
                    this.verticalSplitterEnabled = value;
                    this.NotifyPropChange(GanttViewPropertyIds.VerticalSplitterEnabled);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="VerticalSplitterEnabled"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="VerticalSplitterEnabled"/>
        /// <seealso cref="ResetVerticalSplitterEnabled"/>
        protected internal bool ShouldSerializeVerticalSplitterEnabled() { return !this.verticalSplitterEnabled; }

        /// <summary>
        /// Resets <see cref="VerticalSplitterEnabled"/> to its default value. 
        /// </summary>
        /// <seealso cref="VerticalSplitterEnabled"/>
        /// <seealso cref="ShouldSerializeVerticalSplitterEnabled"/>
        public void ResetVerticalSplitterEnabled() { this.VerticalSplitterEnabled = true; }


        #endregion VerticalSplitterEnabled

        #region VerticalSplitterMinimumResizeWidth

        /// <summary>
        /// Returns or sets the minimum width of the grid and chart areas when resizing them.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_VerticalSplitterMinimumResizeWidth")]
        [LocalizedCategory("LC_UserInteraction")]
        public int VerticalSplitterMinimumResizeWidth
        {
            get
            {
                // Negative stored values read as 0. The resolved property then turns 0 into
                // DefaultMinimumPaneWidth (10).
                return Math.Max(this.verticalSplitterMinimumResizeWidth, 0);
            }

            set
            {
                if (value != this.verticalSplitterMinimumResizeWidth)
                {
                    this.verticalSplitterMinimumResizeWidth = value;
                    this.NotifyPropChange(GanttViewPropertyIds.VerticalSplitterMinimumResizeWidth);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="VerticalSplitterMinimumResizeWidth"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="VerticalSplitterMinimumResizeWidth"/>
        /// <seealso cref="ResetVerticalSplitterMinimumResizeWidth"/>
        protected internal bool ShouldSerializeVerticalSplitterMinimumResizeWidth()
        {
            return this.verticalSplitterMinimumResizeWidth > 0;
        }

        /// <summary>
        /// Resets <see cref="VerticalSplitterMinimumResizeWidth"/> to its default value. 
        /// </summary>
        /// <seealso cref="VerticalSplitterMinimumResizeWidth"/>
        /// <seealso cref="ShouldSerializeVerticalSplitterMinimumResizeWidth"/>
        public void ResetVerticalSplitterMinimumResizeWidth() { this.VerticalSplitterMinimumResizeWidth = 0; }

        #endregion VerticalSplitterMinimumResizeWidth

        #region VerticalSplitterMinimumResizeWidthResolved

        /// <summary>
        /// Gets the resolved value of the <see cref="VerticalSplitterMinimumResizeWidth"/> property.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int VerticalSplitterMinimumResizeWidthResolved
        {
            get
            {
                int verticalSplitterMinimumResizeWidth = this.VerticalSplitterMinimumResizeWidth;
                return verticalSplitterMinimumResizeWidth <= 0
                    ? DefaultMinimumPaneWidth
                    : verticalSplitterMinimumResizeWidth;
            }
        }
        #endregion VerticalSplitterMinimumResizeWidthResolved

        #region VerticalSplitterWidth

        /// <summary>
        /// Returns or sets the width of the vertical splitter.
        /// </summary>
        /// <seealso cref="VerticalSplitterWidthResolved"/>
        [LocalizedDescription("LD_UltraGanttView_VerticalSplitterWidth")]
        [LocalizedCategory("LC_Misc")]
        public int VerticalSplitterWidth
        {
            get
            {
                return Math.Max(this.verticalSplitterWidth, 0);
            }

            set
            {
                if (value != this.verticalSplitterWidth)
                {
                    this.verticalSplitterWidth = value;
                    this.NotifyPropChange(GanttViewPropertyIds.VerticalSplitterWidth);
                }
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="VerticalSplitterWidth"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="VerticalSplitterWidth"/>
        /// <seealso cref="VerticalSplitterWidthResolved"/>
        /// <seealso cref="ResetVerticalSplitterWidth"/>
        protected internal bool ShouldSerializeVerticalSplitterWidth() { return verticalSplitterWidth > 0; }

        /// <summary>
        /// Resets <see cref="VerticalSplitterWidth"/> to its default value. 
        /// </summary>
        /// <seealso cref="VerticalSplitterWidth"/>
        /// <seealso cref="VerticalSplitterWidthResolved"/>
        /// <seealso cref="ShouldSerializeVerticalSplitterWidth"/>
        public void ResetVerticalSplitterWidth() { this.VerticalSplitterWidth = 0; }
        #endregion VerticalSplitterWidth

        #region VerticalSplitterWidthResolved

        /// <summary>
        /// Gets the resolved value of the <see cref="VerticalSplitterWidth"/> property.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int VerticalSplitterWidthResolved
        {
            get
            {
                // No splitter is drawn unless both areas are shown.
                if (this.DisplayAreas != DisplayAreas.GridAndTimeLine)
                    return 0;

                int verticalSplitterWidth = this.VerticalSplitterWidth;
                // Zero means use the default. The default of 5 is scaled for touch mode, and the
                // result is capped at the control's width.
                int width = verticalSplitterWidth > 0 ? verticalSplitterWidth : this.AdjustForTouchMode(DefaultSplitterWidth);

                return Math.Min(width, this.UIElement.Rect.Width);
            }
        }
        #endregion VerticalSplitterWidthResolved

        #region TimelineSettings

        /// <summary>
        /// Returns an object that controls settings in the timeline (on the right side of UltraGanttView). 
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedDescription("LD_UltraGanttView_TimelineSettings")]
        [LocalizedCategory("LC_Behavior")]
        public Timeline TimelineSettings
        {
            get
            {
                if (this.timeline == null)
                {
                    this.timeline = new Timeline(this);
                    this.timeline.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.timeline;
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="TimelineSettings"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="TimelineSettings"/>
        /// <seealso cref="ResetTimelineSettings"/>
        protected internal bool ShouldSerializeTimelineSettings() { return this.timeline != null && this.timeline.ShouldSerialize(); }

        /// <summary>
        /// Resets <see cref="TimelineSettings"/> to its default value. 
        /// </summary>
        /// <seealso cref="TimelineSettings"/>
        /// <seealso cref="ShouldSerializeTimelineSettings"/>
        public void ResetTimelineSettings() 
        {
            if (this.timeline != null)
                this.timeline.Reset();
        }
        #endregion TimelineSettings

        #region UIElement

        /// <summary>
        /// Returns the UIElement for the <see cref="UltraGanttView"/>.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public UIElement UIElement
        {
            get
            {
                return this.ControlUIElement;
            }
        }
        #endregion UIElement

        #region Internal and private properties

        internal TaskManager TaskManager
        {
            get
            {
                if (this.taskManager == null)
                {
                    this.taskManager = new TaskManager(this);

                    this.taskManager.VerticalScroll += this.TaskManager_VerticalScroll;
                    this.taskManager.TaskRemoved += this.TaskManager_TaskRemoved;
                }

                // Bound tasks are verified on each access, except while the control is being
                // disposed.
                if (!this.IsDisposedOrDisposing)
                    this.CalendarInfo.VerifyBoundTasks();
                
                return this.taskManager;
            }
        }

        internal ValueList TaskContraintValueList
        {
            get
            {
                return this.CalendarInfo.TaskContraintValueList;   
            }
        }

        internal ValueList TaskContraintValueListSummary
        {
            get
            {
                return this.CalendarInfo.TaskContraintValueListSummary;
            }
        }

        internal ValueList TaskDependencyTypeValueList
        {
            get
            {
                return this.CalendarInfo.TaskDependencyTypeValueList;
            }
        }


        internal GanttViewContextMenu DefaultContextMenu
        {
            get
            {
                if (this.defaultContextMenu == null)
                    this.defaultContextMenu = new GanttViewContextMenu(this);

                return this.defaultContextMenu;
            }
        }
      
        #region TaskSettings

        /// <summary>
        /// Gets an object containing settings that apply to all tasks in the Gantt chart.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttView_TaskSettings")]
        [LocalizedCategory("LC_Behavior")]
        [TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public TaskSettings TaskSettings
        {
            get
            {
                if (this.taskSettings == null)
                {
                    this.taskSettings = new TaskSettings();
                    this.taskSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.taskSettings;
            }
        }
        
        /// <summary>
        /// Indicates whether the <see cref="TaskSettings"/> property should be serialized.
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        /// <seealso cref="TaskSettings"/>
        /// <seealso cref="ResetTaskSettings"/>
        protected internal bool ShouldSerializeTaskSettings() { return this.taskSettings != null && this.taskSettings.ShouldSerialize(); }

        /// <summary>
        /// Resets <see cref="TaskSettings"/> to its default value. 
        /// </summary>
        /// <seealso cref="TaskSettings"/>
        /// <seealso cref="ShouldSerializeTaskSettings"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTaskSettings() 
        {
            if (this.taskSettings != null)
                this.taskSettings.Reset();
        }

        #endregion TaskSettings

  
        internal TaskDragManager TaskDragManager
        {
            get
            {
                if (this.taskDragManager == null)
                {
                    this.taskDragManager = new TaskDragManager(this);
                }

                return this.taskDragManager;
            }
        }


        #region DefaultDateTimeFormat
        internal string DefaultDateTimeFormat
        {
            get
            {
                // The format is rebuilt only when a tracked property version changed, or when
                // nothing usable is cached yet.
                if (this.Metrics.IsPropertyChangeVersionDirty(ref this.propertyChangeVersion) 
                    || string.IsNullOrEmpty(this.cachedDefaultDateFormat))
                {
                    DateTimeInterval primaryInterval = this.TimelineSettings.PrimaryInterval;

                    // For some resolved header text format styles the resolved header text format
                    // is not suitable as a column format, so the interval's default header text
                    // format is used instead.
                    TimelineViewHeaderTextFormatStyle resolvedFormatStyle = (TimelineViewHeaderTextFormatStyle)
                        primaryInterval.HeaderTextFormatStyleResolved;


                    string format = string.Empty;
                    switch (resolvedFormatStyle)
                    {
                        case TimelineViewHeaderTextFormatStyle.FiscalMonth:
                        case TimelineViewHeaderTextFormatStyle.FiscalQuarter:
                        case TimelineViewHeaderTextFormatStyle.FiscalYear:
                            format = primaryInterval.DefaultHeaderTextFormat;
                            break;

                        default:
                            format = primaryInterval.HeaderTextFormatResolved;
                            break;
                    }

                    string shortDatePattern = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
                    // A format that is empty, or longer than one character and lacking "d", has no
                    // day part. It is replaced by the culture's short date pattern. If it holds a
                    // time part, the pattern is prefixed instead: in en-US, "HH:mm" becomes
                    // "M/d/yyyy HH:mm". One-character standard formats are kept as they are.
                    if (format.Length == 0 || (format.Length > 1 && !format.Contains("d")))
                    {
                        if (!UltraScheduleControlBase.HasTimeComponent(format))
                        {
                            format = shortDatePattern;
                        }
                        else
                        {
                            format = string.Format("{0} {1}", shortDatePattern, format);
                        }
                    }

                    // A format that Task rejects falls back to the plain short date pattern, so
                    // the column always gets a valid format.
                    try
                    {
                        Task.VerifyDateTimeFormat(format);
                        this.cachedDefaultDateFormat = format;
                    }
                    catch
                    {
                        this.cachedDefaultDateFormat = shortDatePattern;
                    }
                }

                return this.cachedDefaultDateFormat;
            }
        }

        #endregion  //DefaultDateTimeFormat

        internal TimeSpan DefaultTaskDuration
        {
            get
            {
                DateTimeInterval primaryDateTimeInterval = this.TimelineSettings.PrimaryInterval;
                TimeSpan primaryInterval = primaryDateTimeInterval.NormalSpan;

                switch (primaryDateTimeInterval.TimeScaleResolution)
                {
                    // For month, quarter and year intervals, a new task lasts one day instead of a
                    // whole interval. Smaller intervals use their normal span, so an hourly
                    // timeline gives one-hour tasks.
                    case TimeScaleResolution.Months:
                    case TimeScaleResolution.Quarters:
                    case TimeScaleResolution.Years:

                        // Use a single day for all larger intervals.
                        return ActivityBase.OneDay;

                    default:
                        return primaryInterval;
                }
            }
        }


        /// <summary>
        /// Returns the default size of the control.
        /// </summary>
        protected override Size DefaultSize
        {
            get { return defaultSize; } 
        }

        internal TimeSpanFormatInfo DefaultTimeSpanFormatInfo
        {
            get
            {
                if (this.defaultTimeSpanFormatInfo == null)
                    this.defaultTimeSpanFormatInfo = new TimeSpanFormatInfo();

                // Refreshed on every read so duration text follows the current work days per week
                // of the calendar info.
                this.defaultTimeSpanFormatInfo.DaysPerWeek = (TimeSpanDaysPerWeek)this.CalendarInfo.WorkDaysPerWeek;
                return this.defaultTimeSpanFormatInfo;
            }
        }

        internal bool FirstDraw { get { return this.firstDraw; } }

        #endregion Internal and private properties

        #endregion Public properties

        #region GetResolvedColumnHeaderText

        internal string GetResolvedColumnHeaderText(TaskField taskField)
        {
            UltraGridColumn column = GanttViewUtilities.ColumnFromTaskField(this.Grid, taskField);
            if (column == null)
                return TaskManager.ToDisplayName(taskField.ToString());

            return this.GetResolvedColumnHeaderText(column);
        }

        internal string GetResolvedColumnHeaderText(UltraGridColumn column)
        {
            if (column == null)
                return null;

            TaskColumnSettings taskColumnSettings = this.GetTaskColumnSettingsIfAllocated(column);
            if (taskColumnSettings != null && taskColumnSettings.ShouldSerializeText())
                return taskColumnSettings.Text;

            return TaskManager.ToDisplayName(column.Key);
        }

        #endregion GetResolvedColumnHeaderText

        #region Protected methods

        /// <summary>
        /// Dispose.
        /// </summary>
        /// <param name="disposing">true if disposing, false if finalizing.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                try
                {
                    // The flag stays set only while members are torn down. The finally block
                    // clears it even if a dispose throws.
                    this.isDisposing = true;

                    this.CalendarInfo = null;
                    this.CalendarLook = null;

                    if (this.appearanceManager != null)
                    {
                        this.appearanceManager.Dispose();
                        this.appearanceManager = null;
                    }

                    if (this.metrics != null)
                    {
                        this.metrics.Dispose();
                        this.metrics = null;
                    }

                    if (appearanceHolder != null)
                    {
                        appearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                        this.appearanceHolder = null;
                    }

                    if (this.timeline != null)
                    {
                        this.timeline.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                        this.timeline.Dispose();
                        this.timeline = null;
                    }

                    if (this.uIActionNotifier != null)
                    {
                        this.uIActionNotifier.Dispose();
                        this.uIActionNotifier = null;
                    }

                    if (this.gridSettings != null)
                    {
                        this.gridSettings.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                        this.gridSettings.Dispose();
                        this.gridSettings = null;
                    }

                    if (this.taskSettings != null)
                    {
                        this.taskSettings.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                        this.taskSettings.Dispose();
                        this.taskSettings = null;
                    }

                    if (this.grid != null)
                    {
                        // The pending row belongs to the grid being disposed, so it is released
                        // first.
                        this.GetPendingActiveRow(true);
                        this.grid.Dispose();
                        this.grid = null;
                    }

                    if (this.taskManager != null)
                    {
                        this.taskManager.VerticalScroll -= this.TaskManager_VerticalScroll;
                        this.taskManager.TaskRemoved -= this.TaskManager_TaskRemoved;
                        this.taskManager.Dispose();
                        this.taskManager = null;
                    }

                    if (this.defaultContextMenu != null)
                    {
                        this.defaultContextMenu.Dispose();
                        this.defaultContextMenu = null;
                    }

                    // Passing true drops the cache object itself rather than just clearing it.
                    this.ClearResolvedTaskSettingsCache(true);

                    if (this.license != null)
                    {
                        this.license.Dispose();
                        this.license = null;
                    }
                }
                finally
                {
                    this.isDisposing = false;
                }
            }

            // call base class
            base.Dispose(disposing);
        }       
        #endregion Protected methods

        #region Private methods

        private void InternalLostFocus(bool scrolling)
        {
            if (this.grid != null)
                this.grid.InternalLostFocus(scrolling);
        }

        #endregion Private methods

        #region Public methods
        
        /// <summary>
        /// Scrolls to a specified <see cref="Task"/>.
        /// </summary>
        /// <param name="task">The <see cref="Task"/> to scroll to.</param>
        /// <param name="firstRow">Indicates whether the specified <see cref="Task"/> should be the first row in the visible (grid or timeline) area.</param>
        /// <returns>True if the task belongs to the <see cref="UltraGanttView.Project"/> and the vertical scroll bar value was changed; false otherwise.</returns>
        public bool EnsureTaskInView(Task task, bool firstRow)
        {
            if (null == task)
                throw new ArgumentNullException("task");

            // Tasks of another project cannot be shown here, so the method returns false without
            // scrolling.
            if (task.Project != this.Project)
                return false;

            task.ExpandAllAncestors();

            GanttViewScrollManager scrollManager = this.ScrollManager;

            bool isTaskSummaryRow;
            int position = scrollManager.GetScrollPos(task, firstRow, out isTaskSummaryRow);
            // A negative position means the task has no reachable row.
            if (position < 0)
                return false;

            // For a summary row that need not be first, it counts as in view without scrolling.
            if (isTaskSummaryRow && firstRow == false)
                return true;

            scrollManager.VScrollBar.Value = position;

            return true;
        }

        internal ValueList GetTaskConstraintValueList(Task task)
        {
            // Summary tasks use their own constraint value list.
            if (task != null && task.IsSummary)
                return this.TaskContraintValueListSummary;


            return this.TaskContraintValueList;
        }

        private void TaskManager_VerticalScroll(Infragistics.Win.UltraWinScrollBar.ScrollBarInfo vScrollBar, int firstVisibleRowIndex)
        {
            UIElement controlElement = this.UIElement;
            TaskAreaUIElement taskArea = controlElement != null ? controlElement.GetDescendant(typeof(TaskAreaUIElement)) as TaskAreaUIElement : null;

            if (taskArea != null)
                taskArea.DirtyChildElements(true);
        }

        /// <summary>
        /// <see cref="Control.OnMouseDown"/>
        /// </summary>
        /// <param name="e"></param>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            this.lastMouseDownArea = this.HitTest(e.Location);

            base.OnMouseDown(e);

            HandledMouseEventArgs handledArgs = e as HandledMouseEventArgs;
            if (handledArgs != null && handledArgs.Handled)
                return;

            this.ProcessMouseDown(e.Location, e.Button);
        }

        /// <summary>
        /// <see cref="Control.OnMouseDoubleClick"/>
        /// </summary>
        /// <param name="e"></param>
        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);

            HandledMouseEventArgs handledArgs = e as HandledMouseEventArgs;
            if (handledArgs != null && handledArgs.Handled)
                return;

            if (e.Button != MouseButtons.Left)
                return;

            Point p = e.Location;
            ControlArea area = this.HitTest(p);

            this.ProcessDoubleClick(p, area, this.TaskFromPoint(p));
        }



        /// <summary>
        /// Scrolls the timeline to the position specified by the Date and Time.
        /// </summary>
        /// <param name="dateTime">The date and time to ensure in view.</param>
        /// <returns>True if the date/time is visible on screen, false otherwise.</returns>
        public bool EnsureDateTimeVisible(DateTime dateTime)
        {
            return this.EnsureDateTimeVisible(dateTime, true);
        }

        /// <summary>
        /// Scrolls the time line to the position specified.
        /// </summary>
        /// <param name="dateTime">The date and time to ensure in view.</param>
        /// <param name="firstColumn">True if you want the <paramref name="dateTime"/> to be in the first column, false if you do not want to constraint the <paramref name="dateTime"/> to a particular position.</param>
        /// <returns>True if the date/time is now visible on screen, false otherwise.</returns>
        public bool EnsureDateTimeVisible(DateTime dateTime, bool firstColumn)
        {
            return this.ScrollManager.EnsureDateTimeVisible(dateTime, firstColumn);
        }

        /// <summary>
        /// Returns a <see cref="Task"/> associated with a given point in client coordinates, or null if no task is displayed at that location.
        /// </summary>
        /// <param name="point">A <see cref="Point"/> in client coordinates.</param>
        /// <returns></returns>
        public Task TaskFromPoint(Point point)
        {
            RowUIElement rowElement = null;
            TaskUIElement taskElement = null;
            return this.TaskFromPoint(point, out taskElement, out rowElement);
        }

        /// <summary>
        /// Returns a <see cref="Task"/> associated with a given point in client coordinates, or null if no task is displayed at that location.
        /// </summary>
        /// <param name="point">A <see cref="Point"/> in client coordinates.</param>
        /// <param name="taskElement">A <see cref="TaskUIElement"/> representing the task at the given location.</param>
        /// <returns></returns>
        public Task TaskFromPoint(Point point, out TaskUIElement taskElement)
        {
            RowUIElement rowElement = null;
            return this.TaskFromPoint(point, out taskElement, out rowElement);
        }

        /// <summary>
        /// Returns a <see cref="Task"/> associated with a given point in client coordinates, or null if no task is displayed at that location.
        /// </summary>
        /// <param name="point">A <see cref="Point"/> in client coordinates.</param>
        /// <param name="rowElement">A <see cref="RowUIElement"/> representing the row at the given location.</param>
        /// <returns></returns>
        public Task TaskFromPoint(Point point, out RowUIElement rowElement)
        {
            TaskUIElement taskElement = null;
            return this.TaskFromPoint(point, out taskElement, out rowElement);
        }

        /// <summary>
        /// Returns a <see cref="Task"/> associated with a given point in client coordinates, or null if no task is displayed at that location.
        /// </summary>
        /// <param name="point">A <see cref="Point"/> in client coordinates.</param>
        /// <param name="taskElement">A <see cref="TaskUIElement"/> representing the task at the given location.</param>
        /// <param name="rowElement">A <see cref="RowUIElement"/> representing the row at the given location.</param>
        /// <returns></returns>
        public Task TaskFromPoint(Point point, out TaskUIElement taskElement, out RowUIElement rowElement)
        {
            CellUIElement cellElement;
            return this.TaskFromPoint(point, out taskElement, out rowElement, out cellElement);
        }

        private Task TaskFromPoint(Point point, out TaskUIElement taskElement, out RowUIElement rowElement, out CellUIElement cellElement)
        {
            taskElement = null;
            cellElement = null;
            rowElement = null;

            UIElement controlElement = this.UIElement;
            UIElement element = controlElement != null ? controlElement.ElementFromPoint(point) : null;
            TaskAreaUIElement taskAreaArea = null;

            // Walks up from the hit element to the nearest task area, grid row or grid cell,
            // whichever comes first.
            for (; element != null; element = element.Parent)
            {
                taskAreaArea = element as TaskAreaUIElement;
                rowElement = element as RowUIElement;
                cellElement = element as CellUIElement;

                if (taskAreaArea != null || rowElement != null || cellElement != null)
                    break;
            }

            // If the cell element was not null, use it to get the row element, which is used
            // later to get the task from its row.
            if (cellElement != null)
                rowElement = cellElement.GetAncestor(typeof(RowUIElement)) as RowUIElement;

            Task task = null;
            if (rowElement != null)
            {
                TaskProxy taskProxy = rowElement.Row.ListObject as TaskProxy;
                task = taskProxy != null ? taskProxy.Task : null;
            }
            else if (taskAreaArea != null)
            {
                taskElement = taskAreaArea.TaskUIElementFromPoint(point);
                task = taskElement != null ? taskElement.Task : null;
            }

            // The out elements are returned only together with a task. When no task is found,
            // callers get all nulls.
            if (task == null)
            {
                rowElement = null;
                taskElement = null;
                cellElement = null;
            }

            return task;
        }

        /// <summary>
        /// Returns the date and time represented by the point, if any.
        /// </summary>
        /// <param name="point">The point for which to retrieve the date and time.</param>
        /// <param name="timeSlotElement">The slot that was hit, if any.</param>
        /// <returns></returns>
        public DateTime? DateTimeFromPoint(Point point, out TimeSlotUIElement timeSlotElement)
        {
            ColumnHeaderUIElement columnHeaderElement = null;
            return this.DateTimeFromPoint(point, out columnHeaderElement, out timeSlotElement);
        }

        /// <summary>
        /// Returns the date and time represented by the point, if any.
        /// </summary>
        /// <param name="point">The point for which to retrieve the date and time.</param>
        /// <param name="columnHeaderElement">The column header that was hit, if any.</param>
        /// <returns></returns>
        public DateTime? DateTimeFromPoint(Point point, out ColumnHeaderUIElement columnHeaderElement)
        {

            TimeSlotUIElement timeSlotElement = null;
            return this.DateTimeFromPoint(point, out columnHeaderElement, out timeSlotElement);
        }

        private DateTime? DateTimeFromPoint(Point point, out ColumnHeaderUIElement columnHeaderElement, out TimeSlotUIElement timeSlotElement)
        {
            columnHeaderElement = null;
            timeSlotElement = null;

            UIElement controlElement = this.UIElement;
            UIElement element = controlElement.ElementFromPoint(point);
            TaskAreaUIElement taskAreaUIElement = null;

            for (; element != null; element = element.Parent)
            {
                columnHeaderElement = element as ColumnHeaderUIElement;
                if (columnHeaderElement != null)
                    break;

                taskAreaUIElement = element as TaskAreaUIElement;
                if (taskAreaUIElement != null)
                    break;
            }

            // The task area is asked for a time slot only when no column header was hit. A header
            // hit wins.
            if (columnHeaderElement == null && taskAreaUIElement != null)
                timeSlotElement = taskAreaUIElement.TimeSlotUIElementFromPoint(point);

            if (columnHeaderElement != null)
                return columnHeaderElement.StartTime;
            else if (timeSlotElement != null)
                return timeSlotElement.StartTime;
            else
                return null;

        }

        /// <summary>
        /// Displays the dialog used to edit <see cref="Task"/> properties.
        /// </summary>
        /// <param name="task">
        ///     The task to edit. If null, the dialog will display default values for adding a new task.
        /// </param>
        /// <returns>The result of the ShowDialog call on the dialog.</returns>
        public DialogResult DisplayTaskDialog(Task task)
        {
            return this.DisplayTaskDialog(task, null);
        }

        /// <summary>
        /// Displays the dialog used to edit <see cref="Task"/> properties.
        /// </summary>
        /// <param name="task">
        ///     The task to edit. If null, the dialog will display default values for adding a new task.
        /// </param>
        /// <param name="owner">
        ///     The window that will own the new dialog. If this is null, this control's top-level control will be used as owner.
        /// </param>
        /// <returns>The result of the ShowDialog call on the dialog.</returns>
        public DialogResult DisplayTaskDialog(Task task, IWin32Window owner)
        {
            UltraCalendarInfo ci = task != null ? task.CalendarInfo : this.CalendarInfo;
            // A null task uses this control's calendar info, so only a task from a different
            // calendar info throws.
            if (ci != this.CalendarInfo)
            {
                string message = SR.GetString("UltraGanttView_DisplayTaskDialog_Exception_CalendarInfoNotAssociated");
                throw new Exception(message);
            }

            bool isEditExisting = task != null;
            TasksCollection tasks = task != null ? task.ParentCollection : this.CalendarInfo.Tasks;
            TaskDialog dialog = new TaskDialog(task, tasks, this, this.TouchMetricsEnabled);
            TaskDialogDisplayingEventArgs dialogArgs = new TaskDialogDisplayingEventArgs(task, dialog, isEditExisting);

            this.OnTaskDialogDisplaying(dialogArgs);

            if (dialogArgs.Cancel)
                return DialogResult.Cancel;

            // Commit any pending edit in the grid before showing the dialog
            UltraGridCell activeCell = this.Grid.ActiveCell;
            // A pending grid edit must commit before the dialog opens. If leaving edit mode is
            // cancelled, the dialog is not shown.
            if (activeCell != null && activeCell.IsInEditMode && activeCell.ExitEditMode(false, false) == true)
                return DialogResult.Cancel;
            
            DialogResult returnResult = dialogArgs.Dialog.ShowDialog(owner);
            if (returnResult == DialogResult.OK)
            {
                // For a new task, a task is created in the target collection and filled from the
                // dialog's working copy. For an existing task, the task is updated in place.
                Task outTask = task == null ? new Task(null, tasks) : task;
                Task.InitializeFrom(dialog.Task, ref outTask, this.CalendarInfo);

                Project valueProject = this.Project;
                // The unassigned project is stored as null, not as a project reference.
                outTask.Project = valueProject == null || valueProject.IsUnassigned ? null : valueProject;

                // Add to end if new task, otherwise do not change position
                if (!isEditExisting && this.RaiseTaskAdding(tasks))
                    return DialogResult.Cancel;

                if (task == null)
                    tasks.Add(outTask);

                // Refreshes the grid's list object so the edited values show in the row.
                outTask.UpdateListObject(0);

                if (!isEditExisting) 
                    this.RaiseTaskAdded(outTask);
            }

            return returnResult;
        }

        internal AppStyling.RoleState GetTaskState(Task task)
        {
            AppStyling.RoleState state = AppStyling.RoleState.Normal;

            if (task == null)
                return state;

            // Selected state comes from the grid's active row, not from a pending row set before
            // the first paint.
            GanttViewGrid grid = this.Grid;
            UltraGridRow activeRow = grid.ActiveRow;
            TaskProxy activeTaskProxy = activeRow != null ? activeRow.ListObject as TaskProxy : null;
            Task activeTask = activeTaskProxy != null ? activeTaskProxy.Task : null;

            if (activeTask == null)
                return state;

            if (task.Equals(activeTask))
                state |= AppStyling.RoleState.Selected;

            return state;
        }

        #region GetResolvedBarSettings

        /// <summary>
        /// This method will be called internally for a given task.
        /// </summary>
        /// <param name="task">The task being resolved</param>
        /// <param name="value">The ResolvedBarSettings object to be resolved</param>
        internal void GetResolvedBarSettings(Task task, ref ResolvedBarSettings value)
        {
            ResolvedTaskSettings resolvedTaskSettings = this.GetResolvedTaskSettings(task);

            if (value == null)
            {
                value = new ResolvedBarSettings(task, this);
            }
            else
            {
                value.Initialize(task, this);
            }
        }
        #endregion GetResolvedBarSettings

        internal ControlArea HitTest(Point point)
        {
            UIElement controlElement = this.UIElement;
            UIElement element = controlElement != null ? controlElement.ElementFromPoint(point) : null;

            for (; element != null; element = element.Parent)
            {
                if (element is HeaderUIElement)
                {
                    return ControlArea.GridColumnHeaderArea;
                }
                else if (element is ColumnChooserButtonUIElement)
                {
                    return ControlArea.GridColumnChooserArea;
                }
                else if (element is RowSelectorUIElement)
                {
                    return ControlArea.GridRowSelector;
                }
                else if (element is DataAreaUIElement)
                {
                    return ControlArea.GridDataArea;
                }
                else if (element is RowUIElement)
                {
                    return ControlArea.GridRow;
                }
                else if (element is TaskAreaUIElement)
                {
                    return ControlArea.ChartTaskArea;
                }
                else if (element is ColumnHeaderAreaUIElement)
                {
                    return ControlArea.ChartColumnHeaderArea;
                }
                else if (element is Infragistics.Win.UltraWinScrollBar.ScrollBarUIElement)
                {
                    return ControlArea.ScrollBar;
                }
                else if (element is ColSplitBoxUIElement || element is ColSplitterBarUIElement)
                {
                    return ControlArea.Undefined;
                }
            }

            return ControlArea.Undefined;
        }

        internal void ProcessDoubleClick(Point point, ControlArea area, Task task)
        {
            // Double clicking an adjustable element (e.g. a border that can be dragged)
            // should not display the task dialog.
            UIElement controlElement = this.UIElement;
            // Double-clicking a draggable border or similar adjustable element never opens the
            // dialog.
            UIElement adjustableElement = controlElement != null ? controlElement.AdjustableElementFromPoint(point) : null;

            if (adjustableElement != null)
                return;

            // The AutoDisplayTaskDialog setting determines if we should show the task dialog
            // on a double click.
            AutoDisplayTaskDialog value = this.AutoDisplayTaskDialog;

            if (value != AutoDisplayTaskDialog.None)
            {
                bool chartArea = (value & AutoDisplayTaskDialog.ChartArea) == AutoDisplayTaskDialog.ChartArea;
                bool rowSelector = (value & AutoDisplayTaskDialog.GridRowSelector) == AutoDisplayTaskDialog.GridRowSelector;
                bool gridEmptyArea = (value & AutoDisplayTaskDialog.GridEmptyArea) == AutoDisplayTaskDialog.GridEmptyArea;

                // The GridEmptyArea option should consider the AllowAddNew setting.
                if (gridEmptyArea && task == null && !this.AllowAddNewResolved)
                    gridEmptyArea = false;

                if ((area == ControlArea.ChartTaskArea && chartArea) ||
                    (area == ControlArea.GridDataArea && gridEmptyArea) ||
                    (area == ControlArea.GridRowSelector && rowSelector) )
                {
                    this.DisplayTaskDialog(task);                    
                }
            }
        }

        /// <summary>
        /// Called when the mouse button is down
        /// </summary>
        /// <param name="point"></param>
        /// <param name="button"></param>
        internal void ProcessMouseDown(Point point, MouseButtons button)
        {
            if (MouseButtons.Right == button)
            {
                UltraGridCell grideCell = this.Grid.ActiveCell;
                // A right click first commits any open edit. If that is cancelled, the menu is not
                // shown and activation does not move.
                if (grideCell != null && grideCell.IsInEditMode)
                {
                    // If we cannot exit edit mode, we assume an error occurred and quit.
                    if (grideCell.ExitEditMode(false, false))
                        return;
                }

                TaskUIElement taskElement;
                RowUIElement rowElement;
                CellUIElement cellElement;

                Task task = this.TaskFromPoint(point, out taskElement, out rowElement, out cellElement);

                // Based on the point, determine the area
                ControlArea area = this.HitTest(point);

                // Activate the row/cell under the mouse.
                if (cellElement != null)
                {
                    UltraGridCell c = cellElement.GetContext(typeof(UltraGridCell)) as UltraGridCell;

                    if (c != null)
                        this.Grid.ActiveCell = c;
                }
                else if (rowElement != null)
                {
                    UltraGridRow r = rowElement.GetContext(typeof(UltraGridRow)) as UltraGridRow;

                    if (r != null)
                        this.Grid.ActiveRow = r;
                }

                AutoDisplayDefaultContextMenu value = this.AutoDisplayDefaultContextMenu;

                bool chartArea = (value & AutoDisplayDefaultContextMenu.ChartArea) == AutoDisplayDefaultContextMenu.ChartArea;
                bool gridArea = (value & AutoDisplayDefaultContextMenu.GridArea) == AutoDisplayDefaultContextMenu.GridArea;

                bool displayCMForGridArea = area == ControlArea.GridDataArea || area == ControlArea.GridRow || area == ControlArea.GridRowSelector;
                bool displayCMForChartArea = area == ControlArea.ChartTaskArea;
                // The flags pick which areas show the menu. Grid rows, row selectors and empty
                // data area count as the grid area.
                bool canDisplayCM = (displayCMForChartArea & chartArea) || (displayCMForGridArea & gridArea);

                if (canDisplayCM)
                {
                    ContextMenuArea contextMenuArea = displayCMForChartArea ? ContextMenuArea.ChartArea : ContextMenuArea.GridArea;
                    this.ShowDefaultContextMenuHelper(task, contextMenuArea, point, Infragistics.Win.UIActionNotification.UIAction.Mouse);
                }
            }

        }

        internal void ShowDefaultContextMenuHelper(Task task, ContextMenuArea contextMenuArea, Point location, Infragistics.Win.UIActionNotification.UIAction action)
        {
            ContextMenuStrip strip = this.ContextMenuStrip;

            // Any user menu already showing is hidden so it cannot overlap the default menu.
            if (strip != null)
                strip.Hide();

            GanttViewContextMenu contextMenu = this.DefaultContextMenu;
            contextMenu.Initialize(task);

            contextMenu.TouchMetricsEnabled = this.TouchMetricsEnabled;
            contextMenu.ZoomFactor = this.ZoomFactor;

            ContextMenuInitializingEventArgs contextMenuArgs = new ContextMenuInitializingEventArgs(contextMenu, task, contextMenuArea, location, action);
            this.EventManager.FireEvent(GanttViewEventIds.ContextMenuInitializing, contextMenuArgs);

            if (contextMenuArgs.Cancel == false)
            {
                ContextMenu controlContextMenus = Infragistics.Win.IGControls.ContextMenuManager.GetContextMenu(this);
                contextMenu.CacheControlContextMenuReference(controlContextMenus);

                // For keyboard requests there is no right-button message to pop the menu. It is
                // cleared, applied again and shown at the given location explicitly. Mouse
                // requests only attach the menu to the control.
                if (action == Infragistics.Win.UIActionNotification.UIAction.KeystrokeActivation)
                {
                    // The menu was requested from the keyboard, so it is shown explicitly
                    Infragistics.Win.IGControls.ContextMenuManager.ApplyToControl(this, null);
                    Infragistics.Win.IGControls.ContextMenuManager.ApplyToControl(this, contextMenuArgs.ContextMenu);
                    contextMenuArgs.ContextMenu.Show(this, location);
                }
                else
                {
                    Infragistics.Win.IGControls.ContextMenuManager.ApplyToControl(this, contextMenuArgs.ContextMenu);
                }
            }
        }       
        
        /// <summary>
        /// Returns the <see cref="ResolvedTaskSettings"/> instance for the specified <see cref="Task"/>.
        /// </summary>
        /// <param name="task">The <see cref="Task"/>.</param>
        /// <returns>A <see cref="ResolvedTaskSettings"/> instance.</returns>
        public ResolvedTaskSettings GetResolvedTaskSettings(Task task)
        {
            if (null == task)
                throw new ArgumentNullException("task");

            ResolvedTaskSettings resolvedSettings = null;
            Dictionary<Task, ResolvedTaskSettings> resolvedTaskSettings = this.ResolvedTaskSettingsCache;

            // Settings are resolved once per task and cached until the task is removed, the
            // project changes or the cache overflows.
            if (false == resolvedTaskSettings.TryGetValue(task, out resolvedSettings))
            {
                resolvedSettings = new ResolvedTaskSettings(this, task);
                resolvedTaskSettings.Add(task, resolvedSettings);
            }

            return resolvedSettings;
        }

        internal Dictionary<Task, ResolvedTaskSettings> ResolvedTaskSettingsCache
        {
            get
            {
                if (this.resolvedTaskSettingsCache == null)
                    this.resolvedTaskSettingsCache = new Dictionary<Task, ResolvedTaskSettings>(100);

                 // When the cache holds more than 10000 entries, it is emptied wholesale rather
                 // than trimmed. Entries are rebuilt on demand.
                 if (this.resolvedTaskSettingsCache.Count > resolvedTaskSettingsCacheMaxCapacity)
                     this.resolvedTaskSettingsCache.Clear();

                return this.resolvedTaskSettingsCache;
            }
        }

        internal void ClearResolvedTaskSettingsCache(bool disposing)
        {
            if (disposing)
            {
                this.resolvedTaskSettingsCache = null;
                return;
            }

            if (this.resolvedTaskSettingsCache != null)
                this.resolvedTaskSettingsCache.Clear();
        }

        private void TaskManager_TaskRemoved(TaskManager sender, Task removedTask)
        {
            // A null task means the removal could not be pinned to one task, so the whole cache is
            // dropped.
            if (removedTask == null)
            {
                this.ClearResolvedTaskSettingsCache(true);
                return;
            }
                
            if (this.resolvedTaskSettingsCache == null || 
                !this.resolvedTaskSettingsCache.ContainsKey(removedTask))
                return;

            this.resolvedTaskSettingsCache.Remove(removedTask);
        }

        /// <summary>
        /// Called when a sub object has changed one of its properties.  
        /// </summary>
        /// <param name="propChange">Identifies that property has changed along with the source and any trigger</param>
        protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
        {
            // Skip the logic if we're in initializing mode. This will actually be
            // handled by OnEndInit.
            if (this.IsInitializing)
                return;

            GanttViewPropertyIds id = GanttViewPropertyIds.None;

            if (this.appearanceHolder != null && propChange.Source == this.appearanceHolder.RootAppearance)
            {
                id = GanttViewPropertyIds.Appearance;
            }
            else if (this.verticalSplitterAppearanceHolder != null && propChange.Source == this.verticalSplitterAppearanceHolder.RootAppearance)
            {
                id = GanttViewPropertyIds.VerticalSplitterAppearance;
            }
            else if (propChange.Source == this.timeline)
            {
                id = GanttViewPropertyIds.TimelineSettings;
            }
            else if (propChange.Source == this.taskSettings)
            {
                id = GanttViewPropertyIds.TaskSettings;
                this.OnTaskSettingsPropChanged( propChange );
            }
            else if (propChange.Source == this.gridSettings)
            {
                id = GanttViewPropertyIds.GridSettings;
                this.OnGridSettingsPropChanged( propChange );
            }

            if (id != GanttViewPropertyIds.None)
                this.NotifyPropChange(id, propChange);
        }

        private void OnGridSettingsPropChanged(PropChangeInfo propChange)
        {
            PropChangeInfo trigger;

            UltraGridLayout gridLayout;

            if (this.grid != null)
            {
                gridLayout = this.grid.DisplayLayout;

                if (gridLayout != null)
                    StyleUtils.DirtyCachedPropertyVals(gridLayout);
            }
            else
            {
                gridLayout = null;
            }

            if (propChange.PropId is GridSettingsPropertyIds)
            {
                bool cellChildElementsInvalidated = false;

                switch ((GridSettingsPropertyIds)propChange.PropId)
                {
                    case GridSettingsPropertyIds.RowSelectorHeaderStyle:
                        this.Grid.DisplayLayout.Override.RowSelectorHeaderStyle = this.GridSettings.RowSelectorHeaderStyleResolved;
                        break;

                    case GridSettingsPropertyIds.CellAppearance:
                    case GridSettingsPropertyIds.CellPadding:
                    case GridSettingsPropertyIds.HeaderAppearance:
                    case GridSettingsPropertyIds.HeaderPadding:
                    case GridSettingsPropertyIds.RowAppearance:
                        cellChildElementsInvalidated = true;
                        break;

                    case GridSettingsPropertyIds.Columns:
                        // For column changes the real cause sits two triggers deep: collection,
                        // then column settings, then property.
                        trigger = propChange.Trigger;
                        if (null != trigger)
                        {
                            trigger = trigger.Trigger;

                            if( null != trigger )
                            {
                                if (trigger.PropId is TaskColumnSettingsPropertyIds)
                                {
                                    switch ((TaskColumnSettingsPropertyIds)trigger.PropId)
                                    {
                                        case TaskColumnSettingsPropertyIds.CellAppearance:
                                        case TaskColumnSettingsPropertyIds.HeaderAppearance:
                                            cellChildElementsInvalidated = true;
                                            break;
                                    }
                                }
                                else if (trigger.PropId is TaskFieldSettingsBasePropertyIds)
                                {
                                    cellChildElementsInvalidated = true;
                                }
                            }
                        }
                        break;
                }

                if (cellChildElementsInvalidated)
                    BumpCellChildElementsCacheVersion(true, true);

                // The innermost trigger identifies which column settings object changed. Changes
                // not coming from a single column's settings stop here.
                trigger = propChange.FindTrigger(null);

                if (trigger == null)
                    return;

                TaskColumnSettingsCollection taskColumnSettingsCollection = trigger.Source as TaskColumnSettingsCollection;
                TaskColumnSettings taskColumnSettings = trigger.Source as TaskColumnSettings;

                if (null == taskColumnSettings)
                    return;

                if (trigger.PropId is TaskColumnSettingsPropertyIds)
                {
                    TaskColumnSettingsPropertyIds taskColumnSettingsPropertyId = (TaskColumnSettingsPropertyIds)trigger.PropId;

                    string key = taskColumnSettings.Key;

                    // Settings may exist for keys the grid has no column for. Those are ignored.
                    if (this.Grid.DisplayLayout.Bands[0].Columns.Exists(key))
                    {
                        UltraGridColumn gridColumn = this.Grid.DisplayLayout.Bands[0].Columns[key];

                        this.SynchGridColumnProperties(gridColumn, taskColumnSettingsPropertyId);

                        switch (taskColumnSettingsPropertyId)
                        {
                            case TaskColumnSettingsPropertyIds.Editor:
                                this.SynchTaskColumnSettingsEditor(gridColumn);
                                break;

                            // The visibility of a column affects the width of the grid area
                            case TaskColumnSettingsPropertyIds.Visible:
                                // A column being shown or hidden changes the grid area width, so
                                // metrics and elements are rebuilt right away. This only happens
                                // once a scroll manager exists.
                                if (this.scrollManager != null)
                                {
                                    this.scrollManager.DirtyMetrics();
                                    this.UIElement.DirtyChildElements();
                                    this.UIElement.VerifyChildElements();
                                }
                                break;

                        } // switch

                    } // if

                } // if

            } // if
        }

        private void OnTaskSettingsPropChanged(PropChangeInfo propChange)
        {
            if (propChange.PropId is TaskSettingsPropertyIds)
            {
                bool cellChildElementsInvalidated = false;

                switch ((TaskSettingsPropertyIds)propChange.PropId)
                {
                    case TaskSettingsPropertyIds.NodeBandingEnabled:
                        cellChildElementsInvalidated = true;
                        break;
                }

                if (cellChildElementsInvalidated)
                    BumpCellChildElementsCacheVersion(true, false);
            }
        }

        internal static void ParseResourcesHelper(UltraGanttView control, Task task, string value, bool notify)
        {
            UltraCalendarInfo calendarInfo = control.CalendarInfo;
            OwnersCollection owners = calendarInfo.Owners;

            // Parsing may name owners that do not exist yet. That surfaces as
            // TaskResourceParseException, which the event and optional prompt handle.
            try
            {
                // notify whether the owners member of the calendar info should be notified
                task.Resources.Parse(task, owners, value, notify);
            }
            catch (TaskResourceParseException tre)
            {
                if (control != null)
                {
                    ResourceParseErrorEventArgs eventArgs = new ResourceParseErrorEventArgs(task, tre.InvalidText, tre.Keys);

                    control.EventManager.FireEvent(GanttViewEventIds.ResourceParseError, eventArgs);

                    // Let the user confirm before adding the new owners.
                    if (eventArgs.PromptUser)
                    {
                        string title = SR.GetString("Grid_Error_MessageBoxTitle_TaskException");
                        string msg = SR.GetString("ResourceParseError_MessageBoxText", GanttViewUtilities.BuildList(eventArgs.Keys), Environment.NewLine);
                        // The default button follows AddNewOwners, so pressing Enter keeps the
                        // handler's choice.
                        DialogResult response = UltraMessageBoxManager.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning,
                            eventArgs.AddNewOwners ? MessageBoxDefaultButton.Button1 : MessageBoxDefaultButton.Button2);

                        eventArgs.AddNewOwners = response == DialogResult.Yes;
                    }

                    if (eventArgs.AddNewOwners)
                    {
                        List<Owner> owners_Parsed = eventArgs.NewOwners;
                        for (int i = 0; i < owners_Parsed.Count; i++)
                        {
                            Owner owner = owners_Parsed[i];
                            // Owners already in the calendar are skipped so no key is added twice.
                            // Every parsed owner is still assigned to the task.
                            if (false == owners.Exists(owner.Key))
                                owners.AddOwnerHelper(owner, true);
                        }
                        task.Resources.AddRange(owners_Parsed);
                    }
                }
            }
        }

        internal bool RaiseTaskDeleting(Task task)
        {
            if (task == null)
                return false;

            // A task that may not be deleted returns true, the same as a cancelled event, so
            // callers skip the deletion without raising TaskDeleting.
            ResolvedTaskSettings resolvedTaskSettings = this.GetResolvedTaskSettings(task);
            if (resolvedTaskSettings.AllowDelete)
            {
                TaskDeletingEventArgs args = new TaskDeletingEventArgs(task);
                this.EventManager.FireEvent(GanttViewEventIds.TaskDeleting, args);
                return args.Cancel;
            }

            return true;
        }

        internal void RaiseTaskDeleted()
        {
            TaskDeletedEventArgs args = new TaskDeletedEventArgs();
            this.EventManager.FireEvent(GanttViewEventIds.TaskDeleted, args);
        }

        internal bool RaiseTaskAdding(TasksCollection parentCollection)
        {
            if (parentCollection == null)
                return false;

            // With adding disallowed, this reports a cancel without raising TaskAdding. A null
            // collection reports no cancel.
            if (!this.AllowAddNewResolved)
                return true;

            TaskAddingEventArgs args = new TaskAddingEventArgs(parentCollection);
            this.EventManager.FireEvent(GanttViewEventIds.TaskAdding, args);
            return args.Cancel;
        }

        internal void RaiseTaskAdded(Task newTask)
        {
            TaskAddedEventArgs args = new TaskAddedEventArgs(newTask);
            this.EventManager.FireEvent(GanttViewEventIds.TaskAdded, args);
        }

        internal void RaiseActiveTaskChanging(UltraGridRow oldActiveRow, UltraGridRow newActiveRow)
        {
            // The new row's list object is cast directly, so rows passed here must be task
            // proxies.
            Task currentActiveTask = newActiveRow != null ? ((TaskProxy)newActiveRow.ListObject).Task : null;
            Task oldActiveTask = oldActiveRow == null ? null : GanttViewUtilities.GetTaskFromGridRow(oldActiveRow);

            this.RaiseActiveTaskChanging(oldActiveTask, currentActiveTask);
        }

        private void RaiseActiveTaskChanging(Task oldActiveTask, Task newActiveTask)
        {
            ActiveTaskChangingEventArgs args = new ActiveTaskChangingEventArgs(oldActiveTask, newActiveTask);
            this.OnActiveTaskChanging(args);
        }

        internal void RaiseActiveTaskChanged()
        {
            UltraGridRow activeRow = this.Grid.ActiveRow;
            Task currentActiveTask = activeRow != null ? ((TaskProxy)activeRow.ListObject).Task : null;
            this.RaiseActiveTaskChanged(currentActiveTask);

            // Invalidate so that the control updates appropriately.
            if (this.UIElement != null)
                this.UIElement.Invalidate();
        }

        private void RaiseActiveTaskChanged(Task currentActiveTask)
        {
            ActiveTaskChangedEventArgs args = new ActiveTaskChangedEventArgs(currentActiveTask);
            this.OnActiveTaskChanged(args);
        }

        internal bool RaiseCellActivating(UltraGridCell cell)
        {
            UltraGridRow row;
            UltraGridColumn column;
            if (cell != null)
            {
                row = cell.Row;
                column = cell.Column;
            }
            else
            {
                row = null;
                column = null;
            }

            Task task = GanttViewUtilities.GetTaskFromGridRow(row);
            TaskField? taskField = GanttViewUtilities.TaskFieldFromColumn(column);

            // A cell in a row without a task reports the active task instead.
            if (task == null)
                task = this.ActiveTask;

            TaskFieldInfo taskFieldInfo = new TaskFieldInfo(task, taskField, column != null ? column.Key : null);
            CellActivatingEventArgs args = new CellActivatingEventArgs(taskFieldInfo);
            this.OnCellActivating(args);

            return args.Cancel;
        }

        internal void RaiseCellActivated()
        {
            Task task = this.ActiveTask;
            TaskField? taskField = this.ActiveField;
            string key = this.ActiveFieldKey;
            TaskFieldInfo taskFieldInfo = new TaskFieldInfo(task, taskField, key);

            CellActivatedEventArgs args = new CellActivatedEventArgs(taskFieldInfo);
            this.OnCellActivated(args);
        }

        internal bool RaiseCellDeactivating()
        {
            Task task = this.ActiveTask;
            TaskField? taskField = this.ActiveField;

            if (task == null)
                task = this.ActiveTask;

            string key = this.ActiveFieldKey;
            TaskFieldInfo taskFieldInfo = new TaskFieldInfo(task, taskField, key);
            CellDeactivatingEventArgs args = new CellDeactivatingEventArgs(taskFieldInfo);
            this.OnCellDeactivating(args);

            return args.Cancel;
        }

        internal void RaiseCellChange()
        {
            UltraGridCell cell = this.Grid.ActiveCell;
            UltraGridRow row = cell.Row;
            TaskProxy proxy = row != null ? row.ListObject as TaskProxy : null;
            Task task = proxy != null ? proxy.Task : null;
            UltraGridColumn column = cell.Column;
            TaskField? taskField = GanttViewUtilities.TaskFieldFromColumn(column);
            string key = column.Key;

            TaskFieldInfo taskFieldInfo = new TaskFieldInfo(task, taskField, key);

            EmbeddableEditorBase editor = cell.EditorResolved;
            CellChangeEventArgs args = new CellChangeEventArgs(taskFieldInfo, editor);

            this.OnCellChange(args);
        }

        internal void OnPrimaryIntervalFormatChanged()
        {
            // The date and time formats may have changed, so the columns must show the updated formats.
            this.SynchGridColumnProperties(this.Grid.DisplayLayout, TaskColumnSettingsPropertyIds.Format);
        }

        internal string GetColumnFormat(TaskField taskField)
        {
            if (this.grid == null)
                return null;

            UltraGridBand bandZero = this.grid.DisplayLayout.BandZero;
            if (bandZero == null)
                return null;
                
            UltraGridColumn column = GanttViewUtilities.ColumnFromTaskField(this.grid, taskField);
            if(column == null)
                return null;
            return column.Format;
        }

        internal void BumpCellChildElementsCacheVersion(bool dirtyGridElement, bool baseFontChanged)
        {
            UltraGridBase grid = this.grid;

            if (grid != null)
            {
                UltraGridLayout gridLayout = grid.DisplayLayout;
                if (gridLayout != null)
                {
                    // The cache version is bumped so cells rebuild their child elements with the
                    // new appearance. Only grid-wide changes also re-apply the base font.
                    gridLayout.BumpCellChildElementsCacheVersion();

                    if (baseFontChanged)
                        gridLayout.OnBaseFontChanged();

                    if (dirtyGridElement)
                        gridLayout.DirtyGridElement(true);
                }
            }
        }

        private void SynchronizeAppStylingOnGrid()
        {
            if (this.grid == null)
                return;

            ComponentRole componentRole = this.ComponentRole;
            grid.StyleLibraryName = componentRole.StyleLibraryName;
            grid.StyleSetName = componentRole.StyleSetName;
            grid.UseAppStyling = componentRole.Enabled;
        }

        internal static void GetResolvedDisplayAreas(DisplayAreas displayAreas, out bool showGrid, out bool showTimeline, out bool showSplitter)
        {
            switch (displayAreas)
            {
                case DisplayAreas.GridAndTimeLine:
                    showGrid = true;
                    showTimeline = true;
                    showSplitter = true;
                    break;

                case DisplayAreas.TimelineOnly:
                    showGrid = false;
                    showTimeline = true;
                    showSplitter = false;
                    break;

                case DisplayAreas.GridOnly:
                    showGrid = true;
                    showTimeline = false;
                    showSplitter = false;
                    break;
                default:
                    showGrid = true;
                    showTimeline = true;
                    showSplitter = true;
                    break;
            }
        }

        /// <summary>
        /// Called when the <see cref="UltraScheduleControlBase.CalendarLook"/> property has been changed.
        /// </summary>
        /// <param name="args">A <see cref="CalendarLookChangedEventArgs"/> that contains the event data</param>
        protected override void OnCalendarLookChanged(CalendarLookChangedEventArgs args)
        {
            PropChangeInfo propInfo = args.PropChangeInfo;

            // The scroll bar look affects the metrics of the control.
            if (propInfo.PropId is PropertyIds)
            {
                PropertyIds id = (PropertyIds)propInfo.PropId;

                if (id == PropertyIds.ScrollBarLook && 
                    propInfo.Trigger != null &&
                    propInfo.Trigger.PropId is Infragistics.Win.UltraWinScrollBar.ScrollBarPropertyIds)
                {
                    switch ((Infragistics.Win.UltraWinScrollBar.ScrollBarPropertyIds)propInfo.Trigger.PropId)
                    {
                        case Infragistics.Win.UltraWinScrollBar.ScrollBarPropertyIds.ViewStyle:
                        case Infragistics.Win.UltraWinScrollBar.ScrollBarPropertyIds.Appearance:
                        case Infragistics.Win.UltraWinScrollBar.ScrollBarPropertyIds.ButtonStyle:
                        case Infragistics.Win.UltraWinScrollBar.ScrollBarPropertyIds.WrapAroundStyle:
                            // Determine Metrics.SplittersDisplayed, which is used to
                            // determine Metrics.ScrollBarRect which is derived within
                            // the Metrics.ExecuteMeasurePass
                            this.ResizeManager.ResizeHelper(false);

                            // Reset the horizontal scroll bar tabs
                            this.ScrollManager.OnTimelineAreaResize();
                            break;
                    }
                }
            }

            base.OnCalendarLookChanged(args);
        }

        internal Task CreateNewTask(TasksCollection parentCollection, int index, TimeSpan duration)
        {
            return CreateNewTask(parentCollection, index, duration, false);
        }

        internal Task CreateNewTask(TasksCollection parentCollection, int index, TimeSpan duration, bool add)
        {
            // Use a default name for the new task
            string name = parentCollection.IsRoot ? SR.GetString("NewTask_Text") : SR.GetString("NewSubTask_Text");
            DateTime startTime = parentCollection.IsRoot ? this.Project.StartDate : parentCollection.OwningTask.StartDateTime;
            Task task = new Task(parentCollection, startTime, duration, name, this.Project.Key);
            // The insert is cancelable and unverified. When add is false, the task is only created
            // in the collection's context.
            if (add)
                parentCollection.InsertHelper(index, task, TasksCollection.Notification.Cancelable, TasksCollection.Verification.None, true);

            startTime = task.StartDateTime;
            return task;
        }
        #endregion Public methods

        #region Overrides

        /// <summary>
        /// <see cref="ContainerControl.ControlUIElement"/>
        /// </summary>
        protected override ControlUIElementBase ControlUIElement
        {
            get
            {
                if (this.controlElement == null)
                    this.controlElement = new UltraGanttViewUIElement(this);

                // An element created before the control had a size is given the control's bounds
                // once a size exists.
                if (this.controlElement.Rect.IsEmpty)
                {
                    if (!this.Size.IsEmpty)
                        this.controlElement.Rect = new Rectangle(Point.Empty, this.Size);
                }

                return this.controlElement;
            }
        }
        /// <summary>
        /// <see cref="Control.IsInputChar"/>
        /// </summary>
        /// <param name="charCode"></param>
        /// <returns></returns>
        protected override bool IsInputChar(char charCode)
        {
            return this.Grid.IsInputCharInternal(charCode);
        }

        /// <summary>
        /// <see cref="Control.IsInputKey"/>
        /// </summary>
        /// <param name="keyData"></param>
        /// <returns></returns>
        protected override bool IsInputKey(Keys keyData)
        {
            return this.Grid.IsInputKeyInternal(keyData);
        }

        /// <summary>
        /// <see cref="Control.OnKeyPress"/>
        /// </summary>
        /// <param name="e"></param>
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (this.grid == null || this.grid.DisplayLayout == null)
            {
                base.OnKeyPress(e);
                return;
            }

            // The base handler runs first. A key press it leaves unhandled goes to the cell editor
            // when that editor is editing but does not hold focus, since it would not receive the
            // key otherwise.
            base.OnKeyPress(e);

            if (e.Handled)
                return;

            UltraGridCell cell = this.Grid.ActiveCell;

            if (null != cell && cell.IsInEditMode)
            {
                EmbeddableEditorBase editor;
                EmbeddableEditorOwnerBase editorOwner;

                UltraGrid.GetEditorForKeyMessageForwarding(cell, out editor, out editorOwner);

                if (null != editor && editor.IsInEditMode && false == editor.Focused &&
                    null != editorOwner)
                {
                    editorOwner.RaiseKeyPress(e);
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// <see cref="ContainerControl.Leave"/>
        /// </summary>
        /// <param name="e"></param>
        protected override void OnLeave(EventArgs e)
        {
            base.OnLeave(e);

            this.InternalLostFocus(false);
        }

        /// <summary>
        /// <see cref="UltraControlBase.OnMouseWheel(MouseEventArgs)"/>
        /// </summary>
        /// <param name="e"></param>
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            this.ScrollManager.ProcessOnMouseWheel(e);
            base.OnMouseWheel(e);
        }

        internal void InternalOnMouseWheel(MouseEventArgs e)
        {
            this.OnMouseWheel(e);
        }

        /// <summary>
        /// Called when the control is attaching to a new UltraCalendarInfo instance.
        /// </summary>
        /// <param name="newInfo"></param>
        /// <param name="oldInfo"></param>
        protected override void OnCalendarInfoAttach(UltraCalendarInfo newInfo, UltraCalendarInfo oldInfo)
        {
            base.OnCalendarInfoAttach(newInfo, oldInfo);

            if (newInfo != null)
            {
                Project valueProject = this.Project;
                // A project that is not part of the new calendar info cannot be shown. It falls
                // back to the unassigned project.
                if (!newInfo.Projects.Contains(valueProject))
                {
                    this.Project = null;
                }

                // Make sure that the timeline is showing the start date of the project.
                this.EnsureDateTimeVisible(this.Project.StartDate, true);
                if (!this.isDisposing)
                {
                    UIElement element = this.UIElement;

                    if (element != null)
                    {
                        element.DirtyChildElements();
                        element.VerifyChildElements();
                    }
                }
                    
            }            
        }

        /// <summary>
        /// Called when the control is attaching to a new <see cref="UltraCalendarLook"/> instance.
        /// </summary>
        /// <param name="newLook"></param>
        /// <param name="oldLook"></param>
        protected override void OnCalendarLookAttach(UltraCalendarLook newLook, UltraCalendarLook oldLook)
        {
            base.OnCalendarLookAttach(newLook, oldLook);

            if (this.scrollManager != null && newLook != null)
            {
                this.scrollManager.VScrollBar.ScrollBarLook = newLook.ScrollBarLook;
                this.scrollManager.HScrollBarInfo.ScrollBarLook = newLook.ScrollBarLook;
            }

            if (this.grid != null)
                this.grid.OnCalendarLookChanged(newLook);
        }

        /// <summary>
        /// <see cref="ContainerControl.IsPointDesignTimeActive"/>
        /// </summary>
        /// <param name="pt"></param>
        /// <returns></returns>
        protected override bool IsPointDesignTimeActive(Point pt)
        {
            if (this.UIElement == null)
                return false;

            UIElement element = this.UIElement.ElementFromPoint(pt);

            // Points over the splitter, or inside it, stay interactive at design time so the split
            // can be dragged in the designer.
            if (null != (element as VerticalSplitterUIElement))
                return true;

            if (element != null)
            {
                element = element.GetAncestor(typeof(VerticalSplitterUIElement));
                if (null != (element as VerticalSplitterUIElement))
                    return true;
            }

            return base.IsPointDesignTimeActive(pt);
        }

        /// <summary>
        /// Called after a property value has changed.
        /// </summary>
        /// <param name="e">An object that contains event information.</param>
        protected override void OnPropertyChanged(Infragistics.Win.PropertyChangedEventArgs e)
        {
            if (e.ChangeInfo.PropId is UltraControlPropIds)
            {
                switch ((UltraControlPropIds)e.ChangeInfo.PropId)
                {
                    case UltraControlPropIds.ApplicationStyle:
                    case UltraControlPropIds.StyleLibraryName:
                    case UltraControlPropIds.StyleSetName:
                        this.SynchronizeAppStylingOnGrid();
                        break;
                }
            }

            base.OnPropertyChanged(e);
        }

        /// <summary>
        /// Returns a list of child controls interested in ZoomChange notifications.
        /// </summary>
        /// <returns></returns>
        protected override List<IUltraControlElement> GetChildControlsInterestedInZoomChange()
        {
            if (this.grid != null)
            {
                return this.grid.ChildControlsInterestedInZoomChange;
            }

            return null;
        }
        
        #region AppStyling

        /// <summary>
        /// Returns the AppStylist UIRole for the Control Area of the control
        /// </summary>
        protected internal override Infragistics.Win.AppStyling.UIRole ControlAreaRole
        {
            get
            {
                UltraGanttViewRole componentRole = this.ComponentRole as UltraGanttViewRole;
                return componentRole.GetRole(GanttViewApplicationStylingRole.GanttViewControlArea);
            }
        }

        /// <summary>
        /// Creates the component role instance.
        /// </summary>
        /// <returns></returns>
        protected override ComponentRole CreateComponentRole()
        {
            return new UltraGanttViewRole(this);
        }

        /// <summary>
        /// Called when the Application Style changes.
        /// </summary>
        protected internal override void OnApplicationStyleChanged()
        {
            // since the preferred size of the control is based on the preferred sizes of the
            // scrollbars, we need to clear the cached metrics so the control will perform
            // remeasure and this will cause a redraw.
            this.Metrics.OnApplicationStyleChanged();

            base.OnApplicationStyleChanged();

            // Determine Metrics.SplittersDisplayed, which is used to
            // determine Metrics.ScrollBarRect which is derived within
            // the Metrics.ExecuteMeasurePass
            this.ResizeManager.ResizeHelper(false);

            // Reset the horizontal scroll bar tabs
            this.ScrollManager.OnTimelineAreaResize();
        }
        #endregion AppStyling
        #endregion Overrides

        #region Internal and private methods

        internal bool AllowAddNewResolved
        {
            get
            {
                // Adding is refused only when AllowAddNew was explicitly set to False. Any unset
                // or default state allows it.
                return this.taskSettings != null && 
                    this.taskSettings.ShouldSerialize() &&
                    this.taskSettings.AllowAddNew == DefaultableBoolean.False ?
                    false : true;
            }
        }


        #region AppearanceManager
        internal GanttViewAppearanceManager AppearanceManager
        {
            get
            {
                if (this.appearanceManager == null)
                    this.appearanceManager = new GanttViewAppearanceManager(this);

                return this.appearanceManager;
            }
        }
        #endregion AppearanceManager

        internal UIElementBorderStyle BorderStyle
        {
            get
            {
                // Standard view style defaults to a raised border, other styles to a dotted one.
                // An explicit control border style still overrides both.
                bool embeddedElement = this.ViewStyleResolved == ViewStyle.Standard;

                UIElementBorderStyle defaultValue = embeddedElement ? UIElementBorderStyle.Raised : UIElementBorderStyle.Dotted;
                UIElementBorderStyle resolvedBorderStyle = this.GetResolvedControlBorderStyle(UIElementBorderStyle.Default, defaultValue);

                return resolvedBorderStyle;
            }
        }

        internal GanttViewMetrics Metrics
        {
            get
            {
                if (this.metrics == null)
                    this.metrics = new GanttViewMetrics(this);

                return this.metrics;
            }
        }

        internal GanttViewScrollManager ScrollManager
        {
            get
            {
                if (this.scrollManager == null)
                    this.scrollManager = new GanttViewScrollManager(this);

                return this.scrollManager;
            }
        }

        internal bool HasScrollManager
        {
            get { return null != this.scrollManager; }
        }

        internal ResizeManager ResizeManager
        {
            get
            {
                if (this.resizeManager == null)
                {
                    this.resizeManager = new ResizeManager(this);
                }

                return this.resizeManager;
            }
        }

        internal void InternalNotifyPropChange(GanttViewPropertyIds propId)
        {
            base.NotifyPropChange(propId);
        }

        internal bool DisplayToolTipHelper(UIElement element, ref ToolTipInfo toolTipInfo)
        {
            // No tool tip is shown while any mouse button is held, for example during a drag.
            if (System.Windows.Forms.Control.MouseButtons != System.Windows.Forms.MouseButtons.None)
                return false;

            Point currentMouseLocation = this.PointToClient(Control.MousePosition);
            ColumnHeaderUIElement columnHeaderElement = element as ColumnHeaderUIElement;
            DateNavigationButtonUIElement dateNavigationButtonElement = element as DateNavigationButtonUIElement;
            TaskConstituentUIElementBase constituentElement = element as TaskConstituentUIElementBase;
            TaskDependencyUIElementBase dependencyElement = element as TaskDependencyUIElementBase;
            UIElement gridAreaElement = element.GetAncestor(typeof(GridAreaUIElement));

            if (constituentElement == null)
            {
                TaskBarTextUIElement taskBarTextElement = element as TaskBarTextUIElement;
                if (taskBarTextElement != null)
                    constituentElement = taskBarTextElement.GetConstituentElementAtPoint(currentMouseLocation);
            }

            ToolTipEventArgs displayingToolTipArgs = null;
            GanttViewEventIds eventId = GanttViewEventIds.TimelineColumnHeaderInitializing;

            // The tool tip of a column header is only shown when its text does not fit
            // within the text bounds.
            TextUIElement textElement = element != null ? element.GetDescendant(typeof(TextUIElement)) as TextUIElement : null;
            Rectangle headerTextBounds = textElement != null ? textElement.Rect : Rectangle.Empty;
            GanttViewMetrics metrics = this.Metrics;
            Size textSize = Size.Empty;

            if (columnHeaderElement != null)
            {
                if (textElement != null)
                {
                    ColumnMetrics columnMetrics = metrics.ColumnMetrics[columnHeaderElement.DateTimeInterval];
                    textSize = columnMetrics.GetHeaderTextSize(textElement.Text);

                    // A header tool tip is blanked when the header text already fits, so it shows
                    // only for truncated text. The event still fires and may put text back.
                    if (textSize.Width <= headerTextBounds.Width && textSize.Height <= headerTextBounds.Height)
                        toolTipInfo.ToolTipText = string.Empty;
                }

                displayingToolTipArgs = new ColumnHeaderToolTipDisplayingEventArgs(columnHeaderElement, toolTipInfo);
                eventId = GanttViewEventIds.TimelineColumnHeaderToolTipDisplaying;
            }
            else if (dateNavigationButtonElement != null)
            {
                columnHeaderElement = dateNavigationButtonElement.GetAncestor(typeof(ColumnHeaderUIElement)) as ColumnHeaderUIElement;
                displayingToolTipArgs = new ColumnHeaderToolTipDisplayingEventArgs(columnHeaderElement, dateNavigationButtonElement, toolTipInfo);
                eventId = GanttViewEventIds.TimelineColumnHeaderToolTipDisplaying;
            }
            else
            {
                // Grid area elements keep their own tool tips. Returning true lets them show
                // without raising the task events.
                if (gridAreaElement != null)
                    return true;

                if (constituentElement != null)
                {
                    displayingToolTipArgs = new TaskToolTipDisplayingEventArgs(constituentElement.Task, constituentElement, toolTipInfo);
                    eventId = GanttViewEventIds.TaskToolTipDisplaying;
                }
                else if (dependencyElement != null)
                {
                    displayingToolTipArgs = new TaskToolTipDisplayingEventArgs(dependencyElement.Dependent, constituentElement, toolTipInfo);
                    eventId = GanttViewEventIds.TaskToolTipDisplaying;
                }
            }

            if (displayingToolTipArgs == null)
                return false;

            this.EventManager.FireEvent(eventId, displayingToolTipArgs);
            toolTipInfo = displayingToolTipArgs.ToolTipInfo;

            // An empty text suppresses the tool tip just as a cancel does.
            if (displayingToolTipArgs.Cancel || String.IsNullOrEmpty(displayingToolTipArgs.ToolTipInfo.ToolTipText))
                return false;

            return true;
        }
        #endregion Internal and private methods

        #region IUIActionNotifier Members

        internal GanttViewUIActionNotifier UIActionNotifier
        {
            get
            {
                if (this.uIActionNotifier == null)
                    this.uIActionNotifier = new GanttViewUIActionNotifier(this);

                return this.uIActionNotifier;
            }
        }

        event Infragistics.Win.UltraWinSchedule.TimelineView.UIActionNotification.ColumnResizingHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.ColumnResizing
        {
            add { this.UIActionNotifier.ColumnResizing += value; }
            remove { this.UIActionNotifier.ColumnResizing -= value; }
        }

        event Infragistics.Win.UltraWinSchedule.TimelineView.UIActionNotification.ColumnResizedHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.ColumnResized
        {
            add { this.UIActionNotifier.ColumnResized += value; }
            remove { this.UIActionNotifier.ColumnResized -= value; }
        }

        event Infragistics.Win.UltraWinSchedule.TimelineView.UIActionNotification.ColumnAutoSizingHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.ColumnAutoSizing
        {
            add { this.UIActionNotifier.ColumnAutoSizing += value; }
            remove { this.UIActionNotifier.ColumnAutoSizing -= value; }
        }

        event Infragistics.Win.UltraWinSchedule.TimelineView.UIActionNotification.ColumnAutoSizedHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.ColumnAutoSized
        {
            add { this.UIActionNotifier.ColumnAutoSized += value; }
            remove { this.UIActionNotifier.ColumnAutoSized -= value; }
        }

        event GridRowResizedHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.GridRowResized
        {
            add { this.UIActionNotifier.GridRowResized += value; }
            remove { this.UIActionNotifier.GridRowResized -= value; }
        }

        event TaskHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.TaskExpanded
        {
            add { this.UIActionNotifier.TaskExpanded += value; }
            remove { this.UIActionNotifier.TaskExpanded -= value; }
        }

        event TaskHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.TaskCollapsed
        {
            add { this.UIActionNotifier.TaskCollapsed += value; }
            remove { this.UIActionNotifier.TaskCollapsed -= value; }
        }

        event TaskHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.TaskIndented
        {
            add { this.UIActionNotifier.TaskIndented += value; }
            remove { this.UIActionNotifier.TaskIndented -= value; }
        }

        event TaskHandler UltraWinGanttView.UIActionNotification.IUIActionNotifier.TaskOutdented
        {
            add { this.UIActionNotifier.TaskOutdented += value; }
            remove { this.UIActionNotifier.TaskOutdented -= value; }
        }

        int Infragistics.Win.UltraWinGanttView.UIActionNotification.IUIActionNotifier.VerticalScrollPosition
        {
            get { return this.ScrollManager.VScrollBar.Value; }
        }
        #endregion // IUIActionNotifier Members

        #region ITimelineControl Members

        #region Independent Members

        Infragistics.Win.UltraWinSchedule.UltraScheduleControlBase ITimelineControl.Control
        {
            get { return this; }
        }

        UltraScheduleControlRoleBase ITimelineControl.ComponentRole
        {
            get { return this.ComponentRole as UltraGanttViewRole; }
        }

        Infragistics.Win.AppStyling.UIRole ITimelineControl.GetRole(TimelineViewApplicationStylingRole roleId)
        {
            UltraGanttViewRole componentRole = this.ComponentRole as UltraGanttViewRole;
            return componentRole.GetRole((int)roleId);
        }

        Infragistics.Win.AppStyling.UIRole ITimelineControl.GetRole(int roleId)
        {
            UltraGanttViewRole componentRole = this.ComponentRole as UltraGanttViewRole;
            return componentRole.GetRole(roleId);
        }

        Infragistics.Win.AppStyling.UIRole ITimelineControl.ControlRole
        {
            get
            {
                UltraGanttViewRole componentRole = this.ComponentRole as UltraGanttViewRole;
                return componentRole.GetRole(GanttViewApplicationStylingRole.GanttViewControlArea);
            }
        }


        void ITimelineControl.MergeAppearance(TimelineAppearance appearanceId, ref AppearanceData appearance, ref AppearancePropFlags props)
        {
            AppearanceBase source = null;
            Timeline settings = this.TimelineSettings;
            switch (appearanceId)
            {
                case TimelineAppearance.ControlArea:
                    if (this.ShouldSerializeAppearance())
                        source = this.Appearance;
                    break;

                case TimelineAppearance.ColumnHeader:
                    if (settings.HasColumnHeaderAppearance)
                        source = settings.ColumnHeaderAppearance;
                    break;

                case TimelineAppearance.WorkingHour:
                    if (settings.HasWorkingHourAppearance)
                        source = settings.WorkingHourAppearance;
                    break;

                case TimelineAppearance.NonWorkingHour:
                    if (settings.HasNonWorkingHourAppearance)
                        source = settings.NonWorkingHourAppearance;
                    break;
            }

            if (source != null)
                source.MergeData(ref appearance, ref props);
        }

        UIElementBorderStyle ITimelineControl.BorderStyle
        {
            get { return this.BorderStyle; }
        }

        DateTimeInterval ITimelineControl.PrimaryInterval
        {
            get { return this.TimelineSettings.PrimaryInterval; }
        }

        DateTimeIntervalsCollection ITimelineControl.AdditionalIntervals
        {
            get { return this.TimelineSettings.AdditionalIntervals; }
        }

        DateTimeIntervalsCollectionBase ITimelineControl.VisibleIntervals
        {
            get { return this.TimelineSettings.VisibleIntervals; }
        }

        int ITimelineControl.ColumnWidthResolved
        {
            get { return this.TimelineSettings.ColumnWidthResolved; }
        }

        Size ITimelineControl.ColumnHeaderImageSizeResolved
        {
            // Timeline header images are fixed at 12 by 12 pixels.
            get { return new Size(12, 12); }
        }

        bool ITimelineControl.SupportsDateTimeIntervalLabels
        {
            get { return false; }
        }

        ViewStyle ITimelineControl.ViewStyleResolved
        {
            get { return this.ViewStyleResolved; }
        }

        UltraCalendarInfo ITimelineControl.CalendarInfo
        {
            get { return this.CalendarInfo; }
        }

        UltraCalendarLook ITimelineControl.CalendarLook
        {
            get { return this.CalendarLook; }
        }

        Infragistics.Win.UltraWinSchedule.Timeline.TimelineControlAppearanceManagerBase ITimelineControl.AppearanceManager
        {
            get { return this.AppearanceManager; }
        }

        void ITimelineControl.DirtyControlElement(bool invalidate)
        {
            // Dirtying needs a handle and a live control. Before that, the first layout builds the
            // elements anyway.
            if (this.IsHandleCreated && !this.IsDisposedOrDisposing)
                this.UIElement.DirtyChildElements(invalidate);
        }

        bool ITimelineControl.GetHorizontalScrollSettings(out Infragistics.Win.UltraWinSchedule.TimelineView.HorizontalScrollSettings scrollSettings)
        {
            scrollSettings = null;
            bool hasSettings = this.TimelineSettings.HasHorizontalScrollSettings;
            if (hasSettings)
                scrollSettings = this.TimelineSettings.HorizontalScrollSettings;

            return hasSettings;
        }

        Infragistics.Win.UltraWinSchedule.Timeline.TimelineMetricsBase ITimelineControl.Metrics
        {
            get { return this.Metrics; }
        }


        bool ITimelineControl.GetLogicalDayProperties(out TimeSpan logicalDayOffset, out TimeSpan logicalDayDuration)
        {
            DateTime start = DateTime.Today;
            DateTime end = DateTime.Today;
            return UltraScheduleControlBase.GetLogicalDayExtent(this.CalendarInfo, this.TimelineSettings.PrimaryInterval, start, ref start, ref end, out logicalDayOffset, out logicalDayDuration, ((ITimelineControl)this).SupportsOnlyEvenlyDivisibleOffsets);
        }

        Infragistics.Win.UltraWinSchedule.Timeline.TimelineScrollManagerBase ITimelineControl.ScrollManager
        {
            get { return this.ScrollManager; }
        }

        void ITimelineControl.RaiseColumnHeaderInitializing(ColumnHeaderInitializingEventArgs eventArgs)
        {
            this.EventManager.FireEvent(GanttViewEventIds.TimelineColumnHeaderInitializing, eventArgs);
        }

        bool ITimelineControl.OwnerHeadersVisibleResolved
        {
            get { return false; }
        }

        void ITimelineControl.ConfigureToolTipInfo(ref ToolTipInfo toolTipInfo, string toolTipText)
        {
            UltraTimelineView.ConfigureToolTipInfo(this, ref toolTipInfo, toolTipText);
        }

        TimelineViewColumnSizing ITimelineControl.ColumnSizing
        {
            get { return this.TimelineSettings.ColumnSizing; }
        }

        int ITimelineControl.ColumnWidth { get { return this.TimelineSettings.ColumnWidth; } set { this.TimelineSettings.ColumnWidth = value; } }

        Infragistics.Win.UltraWinSchedule.Timeline.UIActionNotification.TimelineUIActionNotifierBase ITimelineControl.UIActionNotifier
        {
            get { return this.UIActionNotifier; }
        }

        int ITimelineControl.MinimumColumnResizeWidthResolved
        {
            get { return this.TimelineSettings.MinimumColumnResizeWidthResolved; }
        }

        TimelineViewColumnAutoSizing ITimelineControl.ColumnAutoSizingResolved
        {
            get { return this.TimelineSettings.ColumnAutoSizingResolved; }
        }

        void Infragistics.Win.UltraWinSchedule.Timeline.ITimelineControl.RaiseDateNavigationButtonClicked(Infragistics.Win.UltraWinSchedule.DateNavigationButtonClickedEventArgs eventArgs)
        {
            this.EventManager.FireEvent(GanttViewEventIds.TimelineDateNavigationButtonClicked, eventArgs);
        }

        System.Drawing.Size ITimelineControl.ColumnHeaderTextPadding
        {
            get { return Size.Empty; }
        }

        System.Drawing.Size ITimelineControl.HeaderImagePadding
        {
            get { return Size.Empty; }
        }

        TimelineViewHeaderTextFormatStyle? ITimelineControl.DefaultHeaderTextFormatStyle
        {
            get { return TimelineViewHeaderTextFormatStyle.Compact; }
        }

        bool ITimelineControl.AreTouchMetricsEnabled
        {
            get { return this.TouchMetricsEnabled; }
        }

        bool ITimelineControl.SupportsOnlyEvenlyDivisibleOffsets
        {
            get { return false; }
        }

        #endregion //Independent Members

        #endregion // ITimelineControl Members
        #region ISelectionManager Members

        bool ISelectionManager.ActivateItem(Infragistics.Shared.ISelectableItem item)
        {
            TaskSelectableItem taskSelectableItem = item as TaskSelectableItem;
            if (taskSelectableItem == null)
            {
                // Only task items can be activated.
                return false;
            }

            return !this.SetActiveTask(taskSelectableItem.Task, true);
        }

        void ISelectionManager.ClearInitialSelection()
        {
        }

        void ISelectionManager.DoDragScrollHorizontal(int timerInterval)
        {
            TaskDragManager dragMgr = this.TaskDragManager;
            Point mouseLocation = this.PointToClient(Control.MousePosition);
            bool leftScroll, rightScroll;
            int delta = 0;

            // The out parameter timerInterval overwrites the by-value argument. Only the direction
            // and delta are used here.
            dragMgr.NeedsDragScrollHorizontal(mouseLocation, out leftScroll, out rightScroll, out delta, out timerInterval);

            if (leftScroll || rightScroll)
            {
                dragMgr.DoHorizontalDragScroll(delta);
            }

            return;
        }

        void ISelectionManager.DoDragScrollVertical(int timerInterval)
        {
            return;
        }

        bool ISelectionManager.DoesDragNeedScrollHorizontal(Point mouseLocation, ref int timerInterval)
        {
            int scrollTimerInterval;
            bool scrollNeeded = this.TaskDragManager.NeedsDragScrollHorizontal(mouseLocation, out scrollTimerInterval);

            // A non-positive interval from the drag manager keeps the caller's timer interval.
            if (scrollNeeded && scrollTimerInterval > 0)
                timerInterval = scrollTimerInterval;

            return scrollNeeded;
        }

        bool ISelectionManager.DoesDragNeedScrollVertical(Point mouseLocation, ref int timerInterval)
        {
            // Task dragging does not scroll vertically.
            return false;
        }

        void ISelectionManager.EnterSnakingMode(Infragistics.Shared.ISelectableItem item)
        {
        }

        System.Windows.Forms.Control ISelectionManager.GetControl()
        {
            return this;
        }

        Infragistics.Shared.ISelectableItem ISelectionManager.GetPivotItem(Infragistics.Shared.ISelectableItem item)
        {
            return null;
        }

        ISelectionStrategy ISelectionManager.GetSelectionStrategy(Infragistics.Shared.ISelectableItem item)
        {
            // Created once and reused. Every item uses the single-item strategy.
            if (null == this.selectionStrategy_Task)
                this.selectionStrategy_Task = new SelectionStrategySingle(this);

            // For all items, we'll use the strategy for selecting a single
            // item and its range.
            return this.selectionStrategy_Task;
        }

        bool ISelectionManager.IsItemSelectableWithCurrentSelection(Infragistics.Shared.ISelectableItem item)
        {
            return false;
        }

        bool ISelectionManager.IsMaxSelectedItemsExceeded(Infragistics.Shared.ISelectableItem item)
        {
            return false;
        }

        Infragistics.Shared.ISelectableItem ISelectionManager.ItemNearestPoint(Point point, ISelectableItem item)
        {
            return null;
        }

        void ISelectionManager.OnDragEnd(bool canceled)
        {
            this.TaskDragManager.ProcessDragEnd(canceled);
        }

        void ISelectionManager.OnDragMove(ref Infragistics.Win.MouseMessageInfo msginfo)
        {
            Point mousePosition = new Point(msginfo.X, msginfo.Y);
            this.TaskDragManager.ProcessDragMove(mousePosition);
            return;
        }

        bool ISelectionManager.OnDragStart(ISelectableItem item, Point mousePosition)
        {
            return this.TaskDragManager.StartDrag(item as TaskSelectableItem, mousePosition);
        }

        void ISelectionManager.OnMouseUp(ref Infragistics.Win.MouseMessageInfo msginfo)
        {
        }

        bool ISelectionManager.SelectItem(Infragistics.Shared.ISelectableItem item, bool forceToggle)
        {
            return true;
        }

        bool ISelectionManager.SelectRange(Infragistics.Shared.ISelectableItem item, bool forceToggle)
        {
            return false;
        }

        void ISelectionManager.SetInitialSelection(Infragistics.Shared.ISelectableItem item)
        {
        }

        void ISelectionManager.SetPivotItem(Infragistics.Shared.ISelectableItem item, bool isRangeSelect)
        {
        }

        void ISelectionManager.TranslateItem(ref Infragistics.Shared.ISelectableItem item)
        {
        }

        bool ISelectionManager.UnselectItem(Infragistics.Shared.ISelectableItem item, bool forceToggle)
        {
            return false;
        }

        bool ISelectionManager.UnselectRange(Infragistics.Shared.ISelectableItem item, bool forceToggle)
        {
            return false;
        }

        #endregion // ISelectionManager Members

        #region Private methods
        #region TaskRowHeight
        private Dictionary<Task, int> RowHeightOverrides
        {
            get 
            {
                if (this.rowHeightOverrides == null)
                    this.rowHeightOverrides = new Dictionary<Task, int>();

                return this.rowHeightOverrides;
            }

        }
        internal int GetTaskRowHeight(Task task)
        {
            // While printing, heights stored for the print pass take precedence, so the on-screen
            // task heights stay untouched.
            if (base.IsPrint && this.rowHeightOverrides != null)
            {
                int taskRowHeight;

                if (this.rowHeightOverrides.TryGetValue(task, out taskRowHeight))
                    return taskRowHeight;
            }

            return task.RowHeight;
        }

        internal void SetTaskRowHeight(Task task, int rowHeight)
        {
            // During printing the height goes into the override table rather than onto the task.
            if (base.IsPrint)
            {
                this.RowHeightOverrides[task] = rowHeight;
                return;
            }

            task.RowHeight = rowHeight;
        }

        #endregion TaskRowHeight

        #region TaskExpanded
        internal bool GetTaskExpanded(Task task)
        {
            // When printing with a print document that expands all tasks, the
            // Task.Expanded property is ignored.
            UltraGanttViewPrintDocument ugvpd = this.PrintDocument as UltraGanttViewPrintDocument;
            // A print document that expands all tasks prints every task expanded, whatever
            // Task.Expanded holds. This check comes before the null check, so a null task also
            // reads as expanded then.
            if (ugvpd != null && ugvpd.ExpandAllTasks)
                return true;

            if (task == null)
                return false;

            return task.Expanded;
        }                

        #endregion TaskExpanded


        #region OnBeginInit and OnEndInit


        /// <summary>
        /// Occurs before the control is initialized.
        /// </summary>
        /// <seealso cref="OnEndInit"/>
        /// <seealso cref="ISupportInitialize.BeginInit"/>
        protected override void OnBeginInit()
        {
            base.OnBeginInit();
        }

        /// <summary>
        /// Occurs after the control is initialized.
        /// </summary>
        /// <seealso cref="OnBeginInit"/>
        /// <seealso cref="ISupportInitialize.EndInit"/>
        protected override void OnEndInit()
        {
            // Resolve the column setting proxies once initialization has completed
            // rather than when each property is set.
            if (this.gridSettings != null)
                this.gridSettings.ColumnSettings.FixupProxies();

            // The grid area width set during initialization is applied now so that
            // the width is reported correctly.
            if (this.gridAreaWidth > 0)
            {
                // The field is cleared before replaying the width through the resize manager. The
                // stored width is then set by that resize pass rather than by initialization.
                int value = this.gridAreaWidth;
                this.gridAreaWidth = 0;
                this.SetGridAreaWidthHelper( value, false, false );
            }

            this.Metrics.DirtyAll();

            // Dirty the scroll manager so that it recalcs the scrollbar values
            this.ScrollManager.DirtyMetrics();

            // The visible intervals depend on the date/time, so they are reset here.
            if (this.timeline != null)
                this.timeline.ResetVisibleIntervals();

            base.OnEndInit();
        }


        #endregion // OnBeginInit and OnEndInit

        #region TouchMetricsChanged/OnTouchProviderStateChange

        /// <summary>
        /// Called when the registration of a touch provider changes.
        /// </summary>
        protected override void OnTouchProviderRegistrationChanged(Infragistics.Win.Touch.ITouchProvider touchProvider, int touchProviderListVersion)
        {
            // Touch mode changes sizes such as the splitter width, so metrics and widths are
            // recomputed before the base class reacts.
            this.Metrics.DirtyAll();
            this.ScrollManager.DirtyVerticalMetrics();
            this.ResizeManager.ResizeHelper(true);

            base.OnTouchProviderRegistrationChanged(touchProvider, touchProviderListVersion);
        }

        /// <summary>
        /// Called when the state of the touch provider changes.
        /// </summary>
        protected override void OnTouchProviderStateChange(bool invalidate)
        {
            this.Metrics.DirtyAll();
            this.ScrollManager.DirtyVerticalMetrics();
            this.ResizeManager.ResizeHelper(true);
            base.OnTouchProviderStateChange(invalidate);
        }

        internal int TaskPercentCompleteBarUIElementMinWidth
        {
            // The minimum width of the percent-complete bar is 5 pixels, scaled for touch mode.
            get { return this.AdjustForTouchMode(5); }
        }
        #endregion //TouchMetricsChanged/OnTouchProviderStateChange

        #region IGestureConsumer implementation

        int IGestureConsumer.ConvertItemsToScrollUnits(UIElement containerElement, System.Windows.Forms.Orientation orientation, int items)
        {
            return items;
        }

        int IGestureConsumer.ConvertPixelsToScrollUnits(UIElement containerElement, System.Windows.Forms.Orientation orientation, int pixels)
        {
            // We should return the passed in value if there is no container element.
            if (containerElement == null)
                return pixels;

            // A movement of 1 keeps pixels unconverted when no finer unit applies.
            int movement = 1;

            if (orientation == System.Windows.Forms.Orientation.Vertical)
            {
                if (this.Grid.Rows.Count > 0)
                {
                    // One vertical scroll unit is one row. Rows are assumed to share the first
                    // row's height, so 60 pixels with 20-pixel rows gives 3 units.
                    movement = this.Grid.Rows[0].Height;
                }
                else
                {
                    // Use the default value if the Grid doesn't have rows yet
                    int rowHeightDefault = this.Grid.DisplayLayout.RowHeightDefault;
                    // A default height of -1 means none is set, and the step stays 1 pixel.
                    if (rowHeightDefault != -1)
                        movement = rowHeightDefault;
                }

                return pixels / movement;   // Convert to rows
            }
            else
            {
                // Horizontal panning is converted in larger steps for the grid area
                // and in fractions of a column for the chart area.
                ColScrollRegion colScrollRegion = containerElement.GetContext(typeof(ColScrollRegion)) as ColScrollRegion;

                if (colScrollRegion != null)
                {
                    // Grid columns pan in steps of 30 pixels, so 95 pixels gives 3 units.
                    movement = Math.Max(30, 1);
                    return pixels / movement;
                }

                TimelineAreaUIElement chartArea = containerElement.GetAncestor(typeof(TimelineAreaUIElement)) as TimelineAreaUIElement;

                if (chartArea != null)
                {
                    // Timeline panning moves in quarter columns. A 100-pixel column gives 25
                    // pixels per unit.
                    movement = timeline.ColumnWidthResolved / 4;
                    return pixels / movement;
                }
            }

            return pixels / movement;
        }

        bool IGestureConsumer.GesturesEnabled
        {
            get { return this.Enabled && this.GesturesEnabledResolved; }
        }

        GestureInfo IGestureConsumer.GetGestureInfo(Point clientPos)
        {
            GestureInfo info = null;

            UIElement root = this.UIElement;
            UIElement element = root != null ? root.ElementFromPoint(clientPos) : null;
            // Starts as the supported pan modes, cast from a fixed flag value. Hitting a scroll
            // bar, the splitter, a task bar or a deadline indicator turns all gestures off there.
            GestureModes gestureModes = UltraGanttViewGestureModes;
            UIElement panContainer = null;

            // Walks up to the first element that blocks gestures or that can be panned, the grid's
            // scroll region or the timeline.
            while (element != null)
            {
                if (element is Infragistics.Win.UltraWinScrollBar.ScrollBarUIElement)
                {
                    // disallow gestures over ScrollBars
                    gestureModes = GestureModes.None;
                    break;
                }                
                else if (element is VerticalSplitterUIElement)
                {
                    // disallow gestures over the splitter
                    gestureModes = GestureModes.None;
                    break;
                }
                else if (element is TaskUIElement)
                {
                    // disallow gestures over the tasks
                    gestureModes = GestureModes.None;
                    break;
                }
                else if (element is TaskDeadlineIndicatorUIElement)
                {
                    // disallow gestures over the DeadlineIndicators as well
                    gestureModes = GestureModes.None;
                    break;
                }
                else if ( ( panContainer = element as RowColRegionIntersectionUIElement ) != null )
                {
                    break;
                }
                else if ( ( panContainer = element as TimelineAreaUIElement) != null )
                {
                    break;
                }
                else
                {
                    element = element.Parent;
                }
            }

            bool hasScrollManager = this.HasScrollManager;

            Infragistics.Win.UltraWinScrollBar.ScrollBarInfo verticalScrollbarInfo = hasScrollManager ? this.ScrollManager.VScrollBar : null;

            if (verticalScrollbarInfo != null && !verticalScrollbarInfo.EnabledResolved)
                verticalScrollbarInfo = null;

            Infragistics.Win.UltraWinScrollBar.ScrollBarInfo horizontalScrollbarInfo = null;

            // Over the grid, horizontal panning drives the grid's column scroll bar. Elsewhere it
            // drives the timeline's horizontal scroll bar.
            if (panContainer is RowColRegionIntersectionUIElement)
            {
                ColScrollRegion colScrollRegion = panContainer.GetContext(typeof(ColScrollRegion)) as ColScrollRegion;
                if (colScrollRegion != null)
                    horizontalScrollbarInfo = colScrollRegion.ScrollBarInfo;
            }
            else
            {
                horizontalScrollbarInfo = hasScrollManager ? this.ScrollManager.HScrollBarInfo : null;
            }

            // Disabled scroll bars are passed as null so the gesture cannot pan in that direction.
            if (horizontalScrollbarInfo != null && !horizontalScrollbarInfo.EnabledResolved)
                horizontalScrollbarInfo = null;

            info = new GestureInfo(horizontalScrollbarInfo, verticalScrollbarInfo, gestureModes, panContainer);

            return info;
        }

        SupportedPanningActions IGestureConsumer.GetSupportedPanningActions(UIElement containerElement, Point clientPos)
        {
            SupportedPanningActions panningActions = SupportedPanningActions.None;

            return panningActions;
        }

        bool IGestureConsumer.PerformDefaultAction(GestureEventArgs eventArgs)
        {
            return false;
        }

        void IGestureConsumer.RaiseEvent(GestureEventIds id, EventArgs e)
        {
            // call the internal RaiseGestureEventInternal method
            this.RaiseGestureEventInternal(id, e);
        }

        bool IGestureConsumer.StartDragSelection(UIElement containerElement, System.Windows.Forms.Keys modifierKeys, out IEnumerable<ISelectableItem> initialSelection, out Type selectableItemType)
        {
            initialSelection = null;
            selectableItemType = null;

            return true;
        }

        void IGestureConsumer.StartGesture(Gesture gesture)
        {
            // We need to close the active editor.
            this.Grid.ExitEditMode();

            Control currentDropDownControl = DropDownManager.GetCurrentDropDownControl(this.grid);

            if (currentDropDownControl != null && currentDropDownControl != this.grid)
                DropDownManager.CloseDropDown(this.grid);

            if (gesture == Gesture.Pan)
            {
                // Each pan starts with a fresh state. The first pan event then records its own
                // start point and container.
                this.panGestureInfo = new UltraGanttView.PanGestureInfo();
            }
        }

        bool IGestureConsumer.SupportsPressAndHold(Point clientPos)
        {
            // Disable press and hold when a cell editor is in edit mode because
            // otherwise the popup menu interferes with the editor.
            if (this.Grid.ActiveCell != null && this.Grid.ActiveCell.IsInEditMode)
                return false;

            // Do not support the press and hold gesture when a dropdown is already active.
            Control currentDropDownControl = DropDownManager.GetCurrentDropDownControl(this.grid);
            if (currentDropDownControl != null && currentDropDownControl != this.grid)
                return false;

            // Show popup menu
            return true;
        }

        #region Evented gestures

        /// <summary>
        /// Raises the GestureQueryStatus event if it is enabled.
        /// </summary>
        protected override void OnGestureQueryStatus(GestureQueryStatusEventArgs e)
        {
            // Gesture events reach handlers only when enabled in the event manager. The pan
            // handler below also skips scrolling when the event is disabled.
            if (this.EventManager.IsEnabled(GanttViewEventIds.GestureQueryStatus))
            {
                base.OnGestureQueryStatus(e);
            }
        }

        /// <summary>
        /// Raises the GestureStarting event if it is enabled.
        /// </summary>
        protected override void OnGestureStarting(GestureStartingEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.GestureStarting))
            {
                base.OnGestureStarting(e);
            }
        }

        /// <summary>
        /// Raises the GestureCompleted event if it is enabled.
        /// </summary>
        protected override void OnGestureCompleted(GestureCompletedEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.GestureCompleted))
            {
                base.OnGestureCompleted(e);
            }
        }

        /// <summary>
        /// Raises the PanGesture event if it is enabled and scrolls the control.
        /// </summary>
        protected override void OnPanGesture(PanGestureEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.PanGesture))
            {
                base.OnPanGesture(e);

                // A handler that marks the pan handled stops the built-in scrolling.
                if (e.Handled)
                    return;

                if (((IGestureConsumer)this).GesturesEnabled)
                {
                    this.DoTouchScroll(e);
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// Raises the ZoomGesture event if it is enabled.
        /// </summary>
        protected override void OnZoomGesture(ZoomGestureEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.ZoomGesture))
            {
                base.OnZoomGesture(e);
            }                
        }

        /// <summary>
        /// Raises the RotateGesture event if it is enabled.
        /// </summary>
        protected override void OnRotateGesture(RotateGestureEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.RotateGesture))
            {
                base.OnRotateGesture(e);
            }                
        }

        /// <summary>
        /// Raises the PressAndTapGesture event if it is enabled.
        /// </summary>
        protected override void OnPressAndTapGesture(PressAndTapGestureEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.PressAndTapGesture))
            {
                base.OnPressAndTapGesture(e);
            }
        }

        /// <summary>
        /// Raises the TwoFingerTapGesture event if it is enabled.
        /// </summary>
        protected override void OnTwoFingerTapGesture(TwoFingerTapGestureEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.TwoFingerTapGesture))
            {
                base.OnTwoFingerTapGesture(e);
            }
        }

        /// <summary>
        /// Raises the PressAndHoldGesture event if it is enabled.
        /// </summary>
        protected override void OnPressAndHoldGesture(PressAndHoldGestureEventArgs e)
        {
            if (this.EventManager.IsEnabled(GanttViewEventIds.PressAndHoldGesture))
            {
                base.OnPressAndHoldGesture(e); 
            }
        }

        #endregion //Evented gestures

        #region DoTouchScroll

        private void DoTouchScroll(PanGestureEventArgs e)
        {
            if (this.panGestureInfo == null)
                return;
            
            if (this.ControlUIElement == null)
                return;

            UIElement panContainer = this.panGestureInfo.PanContainer;

            // Determine the area being panned the first time a pan is processed.
            if (panContainer == null)
            {
                RowColRegionIntersectionUIElement rowColElement = this.ControlUIElement.GetDescendant(typeof(RowColRegionIntersectionUIElement)) as RowColRegionIntersectionUIElement;

                if (rowColElement != null && rowColElement.Contains(e.Location))
                {
                    panContainer = rowColElement;
                }
                else
                {
                    TimelineAreaUIElement timelineElement = this.ControlUIElement.GetDescendant(typeof(TimelineAreaUIElement)) as TimelineAreaUIElement;

                    if (timelineElement != null && timelineElement.Contains(e.Location))
                        panContainer = timelineElement;
                }

                if (panContainer != null)
                    this.panGestureInfo.PanContainer = panContainer;
            }

            // Point.Empty marks that no reference point exists yet. The first event only sets it.
            if (this.panGestureInfo.PrevTouchPoint == Point.Empty)
                this.panGestureInfo.PrevTouchPoint = e.Location;

            Point currentPoint = e.Location;

            // The delta is previous minus current, so moving the finger up or left yields a
            // positive value, which scrolls down or right.
            int deltaX = this.panGestureInfo.PrevTouchPoint.X - currentPoint.X;
            int deltaY = this.panGestureInfo.PrevTouchPoint.Y - currentPoint.Y;

            int absDeltaX = Math.Abs(deltaX);
            int absDeltaY = Math.Abs(deltaY);

            // Direction of the scroll that was performed, if any
            int direction = 0;
            
            // A vertical step is the height of a row
            int rowHeight;
            if (this.Grid.Rows.Count > 0)
            {
                rowHeight = this.Grid.Rows[0].Height;
            }
            else
            {
                rowHeight = Math.Max(this.Grid.DisplayLayout.RowHeightDefault, 0);
            }

            // A vertical step needs a movement of at least one row height. If rows have zero
            // height, any movement counts.
            bool verticalStep = absDeltaY > 0 && absDeltaY >= rowHeight;

            RowColRegionIntersectionUIElement gridPanArea = panContainer as RowColRegionIntersectionUIElement;

            if (gridPanArea != null)
            {
                // Grid columns scroll one line once the horizontal move reaches a fifth of the
                // grid region's width; 300 pixels wide needs 60. Horizontal takes priority over
                // vertical.
                if (absDeltaX > 0 && absDeltaX >= gridPanArea.Rect.Width / 5)
                {
                    // Dividing by the absolute value reduces the delta to -1 or 1.
                    direction = deltaX / absDeltaX;
                    gridPanArea.ColScrollRegion.Scroll(direction < 0 ? ColScrollAction.LineLeft : ColScrollAction.LineRight);
                }
                else if (verticalStep)
                {
                    direction = deltaY / absDeltaY;
                    this.ScrollVerticallyByLine(direction);
                }
            }
            else if (panContainer is TimelineAreaUIElement)
            {
                // The timeline scrolls one line per quarter column of movement. 100-pixel columns
                // need 25 pixels.
                if (absDeltaX > 0 && absDeltaX >= (this.timeline.ColumnWidthResolved / 4))
                {
                    direction = deltaX / absDeltaX;

                    if (this.HasScrollManager)
                        this.ScrollManager.HScrollBarInfo.PerformAction(direction < 0
                            ? Infragistics.Win.UltraWinScrollBar.ScrollBarAction.LineUp
                            : Infragistics.Win.UltraWinScrollBar.ScrollBarAction.LineDown);
                }
                else if (verticalStep)
                {
                    direction = deltaY / absDeltaY;
                    this.ScrollVerticallyByLine(direction);
                }
            }

            // The reference point moves only after a scroll, so small movements add up across
            // events until they reach a step.
            if (direction != 0)
            {
                this.panGestureInfo.PrevTouchPoint = currentPoint; 
            }
        }

        private void ScrollVerticallyByLine(int direction)
        {
            if (this.HasScrollManager)
                this.ScrollManager.VScrollBar.PerformAction(direction < 0
                    ? Infragistics.Win.UltraWinScrollBar.ScrollBarAction.LineUp
                    : Infragistics.Win.UltraWinScrollBar.ScrollBarAction.LineDown);
        }
        #endregion //DoTouchScroll

        #region Nested Types
        internal class PanGestureInfo
        {
            #region Constructor
            public PanGestureInfo()
            {
			}

            #endregion //Constructor

            internal Point PrevTouchPoint { get; set; }
            internal UIElement PanContainer { get; set; }

        }
        #endregion //Nested Types
        #endregion //IGestureConsumer implementation

        #region Grid
        
        /// <summary>
        /// Returns the Grid object (WinGrid).
        /// </summary>
        /// <value>
        /// <p class="body">The Grid object (WinGrid).</p>
        /// </value>
        /// <seealso cref="GetColumnWidthResolved(string)"/>
        /// <seealso cref="GetRowSelectorWidthResolved"/>
        /// <seealso cref="GetColumnWidthResolved(TaskField)"/>
        /// <seealso cref="GridSettings"/>
        internal GanttViewGrid Grid
        {
            get
            {
                if (this.grid == null)
                {
                    this.grid = new GanttViewGrid(this);

                    grid.DisplayLayout.ScrollBarLook = this.CalendarLook.ScrollBarLook;

                    this.SynchronizeAppStylingOnGrid();
                }

                // Ensure that the grid is bound to the task manager.
                if (!this.IsInitializing && this.grid.DataSource == null)
                    this.grid.SetDataBinding(this.TaskManager, null);

                return this.grid;
            }
        }
        #endregion Grid

        #region GridHelpers

        #region GetColumnInfo

        internal List<UltraGridColumn> GetColumnsInVisibleOrder(UltraGridLayout layout)
        {
            return GetColumnsInVisibleOrder(layout, false);
        }

        internal List<UltraGridColumn> GetColumnsInVisibleOrder(UltraGridLayout layout, bool excludeHiddenColumns)
        {
            if (layout == null)
            {                
                // Don't create the grid just to get its layout.
                if (this.grid == null)
                    return null;
                
                layout = grid.DisplayLayout;
            }

            UltraGridBand band = layout.Bands[0];
            // The row-layout cache is verified first because the order comes from each column's
            // OriginX.
            band.VerifyRowLayoutCache();

            List<UltraGridColumn> visibleOrder = new List<UltraGridColumn>(band.Columns.Count);

            foreach (UltraGridColumn column in layout.Bands[0].Columns)
            {
                if (excludeHiddenColumns && (column.HiddenResolved || column.IsChaptered))
                    continue;

                visibleOrder.Add(column);
            }

            Utilities.SortMergeGeneric(visibleOrder, new GridColumnOriginXComparer());

            return visibleOrder;
        }


        internal TaskColumnSettings GetTaskColumnSettingsIfAllocated( UltraGridColumn column )
        {
            GridSettings gridSettings = this.gridSettings;

            if (null != gridSettings)
            {
                TaskColumnSettingsCollection taskColumnSettings = gridSettings.ShouldSerializeColumnSettings() ? gridSettings.ColumnSettings : null;

                if (null != taskColumnSettings)
                {
                    TaskColumnSettings columnSetting = null;

                    if ( taskColumnSettings.TryGetValue(column.Key, out columnSetting))
                    {
                        return columnSetting;
                    }
                }
            }

            return null;
        }
        #endregion //GetColumnInfo

        #region SortGridColumnsByNewVisiblePosition
        // Sorts the columns in the array by the visible position specified in their
        // TaskColumnSettings, provided that every column has column settings.
        // Note: This method expects the array to be pre sorted in the existing order
        private void SortGridColumnsByNewVisiblePosition(UltraGridColumn[] columns)
        {
            // The array is re-sorted only when every column has settings. One column without
            // settings, or an empty array, leaves the existing order, which the caller passes in
            // already sorted.
            bool? existingOrderCorrect = null;
            Dictionary<UltraGridColumn, int> columnNewPositionLookup = new Dictionary<UltraGridColumn, int>(columns.Length);
            foreach (UltraGridColumn column in columns)
            {
                TaskColumnSettings taskColumnSettings = this.GetTaskColumnSettingsIfAllocated(column);
                if (taskColumnSettings != null)
                {
                    columnNewPositionLookup[column] = taskColumnSettings.VisiblePosition;
                    existingOrderCorrect = true;
                }
                else
                {
                    existingOrderCorrect = false;
                    break;
                }
            }

            if (existingOrderCorrect.HasValue && existingOrderCorrect.Value == true)
                Utilities.SortMergeGeneric(columns, new GridColumnNewVisiblePositionComparer(columnNewPositionLookup));

            return;
        }

        #endregion // SortGridColumnsByNewVisiblePosition

        #region SynchGridColumnProperties

        internal void SynchGridColumnProperties(UltraGridLayout layout, TaskColumnSettingsPropertyIds? taskColumnSettingsPropertyId)
        {
            // Re-entrant calls are ignored. Setting a visible position below would otherwise
            // rewrite the settings while they are being read.
            if (this.isInSynchGridColumnProperties)
                return;

            this.isInSynchGridColumnProperties = true;

            try
            {
                if (layout == null)
                {
                    // Don't create the grid just to get its layout.
                    if (this.grid == null)
                        return;

                    layout = grid.DisplayLayout;
                }

                UltraGridColumn[] columns = new UltraGridColumn[layout.Bands[0].Columns.Count];

                layout.Bands[0].Columns.CopyTo( columns, 0 );
                // A null property id means every property is synchronized, which includes the
                // visible position.
                bool propId_isNewVisiblePosition = !taskColumnSettingsPropertyId.HasValue || taskColumnSettingsPropertyId.Value == TaskColumnSettingsPropertyIds.VisiblePosition;

                // If the grid columns are resetting, update the grid columns' visible position first
                // so that they appear in the same order as they do/should in ColumnSettings
                if (propId_isNewVisiblePosition)
                    this.SortGridColumnsByNewVisiblePosition(columns);

                foreach (UltraGridColumn column in columns)
                {
                    this.SynchGridColumnProperties(column, taskColumnSettingsPropertyId);
                }
            }
            finally
            {
                this.isInSynchGridColumnProperties = false;
            }
        }

        private void SynchGridColumnProperties(UltraGridColumn column, TaskColumnSettingsPropertyIds? taskColumnSettingsPropertyId)
        {
            TaskColumnSettings taskColumnSettings = this.GetTaskColumnSettingsIfAllocated(column);

            this.SynchGridColumnProperties(column, taskColumnSettingsPropertyId, taskColumnSettings);
        }

        private void SynchGridColumnProperties(UltraGridColumn column, TaskColumnSettingsPropertyIds? taskColumnSettingsPropertyId, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettingsPropertyId.HasValue)
                this.SynchGridColumnProperty(column, taskColumnSettingsPropertyId.Value, taskColumnSettings);
            else
            {
                // With no single property given, every property id in the enumeration is applied
                // in turn.
                TaskColumnSettingsPropertyIds[] taskColumnSettingsPropertyIds = (TaskColumnSettingsPropertyIds[])Enum.GetValues(typeof(TaskColumnSettingsPropertyIds));
                foreach (TaskColumnSettingsPropertyIds taskColumnSettingsPropertyId_Current in taskColumnSettingsPropertyIds)
                    this.SynchGridColumnProperty(column, taskColumnSettingsPropertyId_Current, taskColumnSettings);
            }
        }

        private void SynchGridColumnProperty(UltraGridColumn column, TaskColumnSettingsPropertyIds taskColumnSettingsPropertyId, TaskColumnSettings taskColumnSettings)
        {
            switch (taskColumnSettingsPropertyId)
            {
                case TaskColumnSettingsPropertyIds.CellMultiLine:
                    this.SynchGridColumnCellMultiLine(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.Editor:
                    this.SynchGridColumnEditor(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.Format:
                    this.SynchGridColumnFormat(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.FormatInfo:
                    this.SynchGridColumnFormatInfo(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.ImeMode:
                    this.SynchGridColumnImeMode(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.Text:
                    this.SynchGridColumnText(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.ValueList:
                    this.SynchGridColumnValueList(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.Visible:
                    this.SynchGridColumnVisibility(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.Width:
                    this.SynchGridColumnWidth(column, taskColumnSettings);
                    break;

                case TaskColumnSettingsPropertyIds.VisiblePosition:
                    this.SynchGridColumnVisiblePosition(column, taskColumnSettings);
                    break;
            }
        }

        private void SynchGridColumnEditor(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            // Skipped while the editor is being copied from the grid into the settings, so the two
            // never bounce the value back and forth.
            if (this.isInSynchGridColumnEditor)
                return;

            // An explicit editor in the settings wins. Date fields come next and get the calendar
            // combo, then the built-in key defaults.
            if (taskColumnSettings != null && taskColumnSettings.ShouldSerializeEditor())
            {
                column.Editor = taskColumnSettings.Editor;
                return;
            }
            
            if (GanttViewUtilities.IsDateTimeField(column))
            {
                column.Editor = this.Grid.CalendarComboEditor;
                return;
            }

            string key = column.Key;
            switch (key)
            {
                case "Name":
                    column.Editor = this.Grid.ExpandableEditorWithText;
                    break;

                case "Duration":
                    column.Editor = this.Grid.TimeSpanEditor;
                    break;

                case "Constraint":
                    column.Editor = this.grid.ConstraintEditor;
                    break;

                default:
                    // Non-task columns use the default editor.
                    column.Editor = null;
                    break;
            }
        }

        private void SynchGridColumnFormat(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettings != null && !string.IsNullOrEmpty(taskColumnSettings.Format))
            {
                column.Format = taskColumnSettings.Format;
                return;
            }

            if (GanttViewUtilities.IsDateTimeField(column))
            {
                column.Format = this.DefaultDateTimeFormat;
                return;
            }

            string key = column.Key;
            if (key == "PercentComplete")
            {
                // Percent values get a literal percent sign and at most two decimals, so 42.5
                // shows as "42.5%".
                column.Format = @"#.##\%";
            }
            else
            {
                column.Format = null;
            }
        }

        private void SynchGridColumnFormatInfo(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettings != null)
            {
                column.FormatInfo = taskColumnSettings.FormatInfo;
                return;
            }
            
            column.FormatInfo = null;
        }

        private void SynchGridColumnValueList(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettings != null)
            {
                column.ValueList = taskColumnSettings.ValueList;
                return;
            }

            column.ValueList = null;
        }

        private void SynchGridColumnImeMode(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettings != null)
            {
                column.ImeMode = taskColumnSettings.ImeMode;
                return;
            }

            column.ImeMode = ImeMode.Inherit;
        }

        private void SynchGridColumnText(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (column == null)
                return;

            // Explicit header text wins. Otherwise the caption is the display name derived from
            // the column key.
            column.Header.Caption = taskColumnSettings != null && taskColumnSettings.ShouldSerializeText() ? 
                taskColumnSettings.Text : TaskManager.ToDisplayName(column.Key);
        }

        private void SynchGridColumnVisibility(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            TaskField? taskField = GanttViewUtilities.TaskFieldFromColumn(column);

            // Explicit settings decide first, then task fields use their default visibility.
            // Columns that are not task fields are always hidden and kept out of the column
            // chooser.
            if (taskColumnSettings != null)
            {
                column.Hidden = !taskColumnSettings.VisibleResolved;
                return;
            }
            else if (null != taskField)
            {
                TaskField taskField_Value = taskField.Value;

                column.Hidden = !TaskColumnSettings.IsColumnVisibleByDefault(taskField_Value);

                return;
            }

            string key = column.Key;
            switch (key)
            {
                case "RowNumber":
                    column.Hidden = true;
                    column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True;
                    return;

                default:
                    column.Hidden = true;
                    column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True;
                    return;
            }
        }

        private void SynchGridColumnWidth(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettings != null)
            {
                Size oldPreferredCellSize = column.RowLayoutColumnInfo.PreferredCellSize;
                // Only the width is taken from the settings. The preferred height is kept as it
                // was.
                column.RowLayoutColumnInfo.PreferredCellSize = new Size(taskColumnSettings.Width, oldPreferredCellSize.Height);
                return;
            }

            column.RowLayoutColumnInfo.ResetPreferredCellSize();
        }

        private void SynchGridColumnVisiblePosition(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettings != null)
            {
                int currentPosition = column.Header.VisiblePosition;
                int desiredPosition;
                int taskColumnDesiredPosition = taskColumnSettings.VisiblePosition;
                // -1 means no position was set, so the grid's default position for the column is
                // used.
                if (taskColumnDesiredPosition != -1)
                    desiredPosition = taskColumnDesiredPosition;
                else
                    desiredPosition = this.Grid.GetDefaultColumnHeaderVisiblePosition(column);

                if (currentPosition != desiredPosition)
                {
                    column.Header.VisiblePosition = desiredPosition;
                    // After a single column moves, all settings are renumbered to match the grid.
                    // During a bulk sync that step is skipped, because the whole set is being
                    // applied anyway.
                    if (this.isInSynchGridColumnProperties == false)
                        this.SynchTaskColumnSettingsVisiblePosition(column.Band.Layout);
                }
            }
        }

        private void SynchGridColumnCellMultiLine(UltraGridColumn column, TaskColumnSettings taskColumnSettings)
        {
            if (taskColumnSettings != null)
            {
                column.CellMultiLine = taskColumnSettings.CellMultiLine;
                return;
            }

            column.CellMultiLine = DefaultableBoolean.Default;
        }
        #endregion SynchGridColumnProperties

        #region SynchTaskColumnSettingsEditors
        internal void SynchTaskColumnSettingsEditor(UltraGridLayout layout)
        {
            foreach (UltraGridColumn column in layout.Bands[0].Columns)
            {
                this.SynchTaskColumnSettingsEditor(column);
            }
        }

        internal void SynchTaskColumnSettingsEditor(string key)
        {
            UltraGridColumn column = this.Grid.DisplayLayout.Bands[0].Columns[key];
            this.SynchTaskColumnSettingsEditor(column);
        }

        internal void SynchTaskColumnSettingsEditor(UltraGridColumn column)
        {
            // The previous flag value is restored rather than cleared, so a nested call does not
            // end an outer call's suppression early.
            bool wasInSynchGridColumnEditor = this.isInSynchGridColumnEditor;
            this.isInSynchGridColumnEditor = true;

            try
            {
                TaskColumnSettings taskColumnSettings = this.GridSettings.ColumnSettings[column.Key];
                taskColumnSettings.Editor = column.Editor;
            }
            finally
            {
                this.isInSynchGridColumnEditor = wasInSynchGridColumnEditor;
            }
        }

        #endregion // SynchTaskColumnSettingsEditor

        #region SynchTaskColumnSettingsVisibility
        internal void SynchTaskColumnSettingsVisibility(UltraGridColumn column)
        {
            // Skipped while the column is being updated from the settings, which stops the two
            // from echoing each other.
            if (this.isInSynchGridColumnVisibility || this.isInSynchTaskColumnSettingsVisibility)
                return;

            this.isInSynchGridColumnVisibility = true;

            try
            {
                TaskColumnSettings taskColumnSettings = this.GridSettings.ColumnSettings[column.Key];

                if (column.Hidden == true)
                    taskColumnSettings.Visible = DefaultableBoolean.False;
                else
                    taskColumnSettings.Visible = DefaultableBoolean.True;
            }
            finally
            {
                this.isInSynchGridColumnVisibility = false;
            }
        }
        #endregion SynchTaskColumnSettingsVisibility

        #region SynchTaskColumnSettingsWidth
        internal void SynchTaskColumnSettingsWidth(UltraGridColumn column)
        {
            if (this.isInSynchGridColumnWidth)
                return;

            this.isInSynchGridColumnWidth = true;

            try
            {
                TaskColumnSettings taskColumnSettings = this.GridSettings.ColumnSettings[column.Key];
                taskColumnSettings.Width = column.RowLayoutColumnInfo.PreferredCellSize.Width;
            }
            finally
            {
                this.isInSynchGridColumnWidth = false;
            }
        }
        #endregion // SynchTaskColumnSettingsWidth

        #region SynchTaskColumnSettingsVisiblePosition
        internal void SynchTaskColumnSettingsVisiblePosition(UltraGridLayout layout)
        {
            if (this.isInSynchTaskColumnSettingsVisiblePosition)
                return;

            this.isInSynchTaskColumnSettingsVisiblePosition = true;

            try
            {
                List<UltraGridColumn> columnsInVisibleOrder = this.GetColumnsInVisibleOrder(layout);

                if (columnsInVisibleOrder == null)
                    return;

                for (int i = 0; i < columnsInVisibleOrder.Count; i++)
                {
                    UltraGridColumn column = columnsInVisibleOrder[i];

                    TaskColumnSettings taskColumnSettings = this.GridSettings.ColumnSettings[column.Key];
                    // Settings and headers are renumbered from 0 in on-screen order, so gaps or
                    // duplicate positions are removed. OriginX is reset so the row layout follows
                    // the new positions.
                    taskColumnSettings.VisiblePosition = i;

                    column.Header.VisiblePosition = i;
                    column.RowLayoutColumnInfo.ResetOriginX();
                }
            }
            finally
            {
                this.isInSynchTaskColumnSettingsVisiblePosition = false;
            }
        }
        #endregion SynchTaskColumnSettingsVisiblePosition

        #endregion //GridHelpers

        #region Public API for Grid

        #region PerformAutoSizeAllGridColumns

        /// <summary>
        /// Performs AutoSize on all grid columns
        /// </summary>
        public void PerformAutoSizeAllGridColumns()
        {
            GanttViewGrid grid = this.Grid;
            if (grid == null)
                return;

            ColumnEnumerator columns = grid.DisplayLayout.Bands[0].Columns.GetEnumerator();             

            while (columns.MoveNext())
            {
                UltraGridColumn column = columns.Current;

                // Use UltraGridColumn.HiddenResolved instead of UltraGridColumn.Hidden
                //
                if (column.HiddenResolved == false && column.IsChaptered == false)
                {
                    column.PerformAutoResize(PerformAutoSizeType.AllVisible, AutoResizeColumnWidthOptions.All);

                    // Sync the column width to the task column settings
                    this.SynchTaskColumnSettingsWidth(column);
                }
            }
        }
        #endregion // PerformAutoSizeAllGridColumns

        #region PerformAutoSizeGridColumn

        /// <summary>
        /// Performs AutoSize on the grid column for the corresponding task field
        /// </summary>
        public void PerformAutoSizeGridColumn(TaskField taskField)
        {
            this.PerformAutoSizeGridColumn(taskField.ToString());
        }

        /// <summary>
        /// Performs AutoSize on the grid column with the specified key
        /// </summary>
        public void PerformAutoSizeGridColumn(string key)
        {
            GanttViewGrid grid = this.Grid;
            if (grid == null)
                return;

            grid.DisplayLayout.Bands[0].Columns[key].PerformAutoResize(PerformAutoSizeType.AllVisible);
        }
        #endregion //PerformAutoSizeGridColumn

        #region GridGetColumnWidthResolved
        /// <summary>
        /// Gets the resolved value of the grid column width for the corresponding task field. Returns zero if the grid is null.
        /// </summary>
        /// <returns></returns>
        public int GetColumnWidthResolved(TaskField taskField)
        {
            return this.GetColumnWidthResolved(taskField.ToString());
        }

        /// <summary>
        /// Gets the resolved value of the grid column width for the column with the specified key. Returns zero if the grid is null.
        /// </summary>
        /// <returns></returns>
        public int GetColumnWidthResolved(string key)
        {
            GanttViewGrid grid = this.Grid;
            if (grid == null)
                return 0;

            return grid.DisplayLayout.Bands[0].Columns[key].CellSizeResolved.Width;
        }
        #endregion //GridGetColumnWidthResolved

        #region GetRowSelectorWidthResolved
        /// <summary>
        /// Gets the resolved width of either the row selector header, if the row selector header is gonna be visible, or the row selector width, if not.
        /// Returns zero if the grid is null.
        /// </summary>
        /// <returns></returns>
        public int GetRowSelectorWidthResolved()
        {
            GanttViewGrid grid = this.Grid;
            if (grid == null)
                return 0;

            return grid.DisplayLayout.Bands[0].RowSelectorExtent;
        }
        #endregion // GetRowSelectorWidthResolved
        #endregion Public API for Grid

        #region ISelectionManager Members

        /// <summary>
        /// Returns the selection manager for the area where the mouse was last pressed.
        /// </summary>
        protected override ISelectionManager GetSelectionManager()
        {
            // The chart's task area is handled by this control, everything else by the grid
            if (this.lastMouseDownArea != ControlArea.ChartTaskArea)
                return this.Grid;

            return this;
        }
        #endregion // ISelectionManager Members

        #region Paint

        /// <summary>
        /// <see cref="Control.OnPaint"/>
        /// </summary>
        /// <param name="pe"></param>
        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);

            // The grid rows are replaced by our own row elements, so the grid does not
            // assign its temporary active row itself; it has to be done before the
            // first draw of the task area.
            this.firstDraw = true;

            if (this.grid.FirstDraw)
            {
                this.Grid.ResetFirstDrawFlagInternal();
            }

            // The grid does not assign its temporary active row itself, so it is assigned here on
            // every paint.
            this.grid.EnsureTempActiveRowAssigned();

            // Activate the row that was set as active before the control was painted.
            UltraGridRow pending = this.GetPendingActiveRow(true);

            if (pending != null)
                pending.Activate();
        }
        #endregion //Paint

        #endregion Private methods
    }
    #endregion UltraGanttView
}
