/*
 * Hosts the task list half of a gantt view as a grid that draws inside the gantt view's own UI
 * element rather than on a separate surface. It takes its appearances, selection colors, column
 * positions and cell activation from the gantt view's grid settings and per-task settings, and
 * turns grid events such as activation, deletion, cell change, resizing and sorting into task
 * events on the gantt view. The constructor subscribes to the task manager for scrolling, header
 * height, row height, expansion and sort changes, and Dispose removes those same handlers. Sorting
 * runs in both directions: header clicks write the tasks' SortedFields, changes to SortedFields
 * rewrite the grid's sort indicators, and a flag stops each side from echoing the other. The
 * editors for the constraint, name, duration and date columns are created on first use and owned
 * here.
 */
using Infragistics.Shared;
using Infragistics.Win.Layout;
using Infragistics.Win.UIActionNotification;
using Infragistics.Win.UltraMessageBox;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGanttView.Internal;
using Infragistics.Win.UltraWinGanttView.UIActionNotification;
using Infragistics.Win.UltraWinGanttView.UIElements;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.CalendarCombo;
using Infragistics.Win.UltraWinScrollBar;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinGanttView.Grid
{
    /// <summary>
    /// Custom UltraGrid class used by the UltraGanttView to display task proxy info
    /// </summary>
    internal class GanttViewGrid : UltraGrid
    {
        /// <summary>
        /// The owning gantt view, assigned once in the constructor after a null check. Nearly every
        /// override reads its settings, scroll manager, resize manager or events from it, so it
        /// must stay valid for the grid's whole life.
        /// </summary>
        UltraGanttView ganttView;
        private EditorWithCombo constraintEditor;
        private ExpandableEditorWithText expandableEditorWithText;
        private TimeSpanEditor timeSpanEditor;

        /// <summary>
        /// Re-entrancy guard. It is true only while OnAfterSortChange is pushing the grid's sort
        /// into SortedFields, and SynchronizeSortedColumns checks it so the resulting sort-criteria
        /// notification does not rewrite the grid's sorted columns during that push.
        /// </summary>
        bool isInAfterSortChange;

        /// <summary>
        /// Initializes a new <see cref="GanttViewGrid"/>
        /// </summary>
        /// <param name="ganttView"></param>
        internal GanttViewGrid(UltraGanttView ganttView)
        {
            // Checked before anything else because every subscription below dereferences the gantt
            // view and its task manager.
            if (ganttView == null)
                throw new ArgumentNullException("ganttView");

            ((Control)this).BindingContext = new BindingContext();
            this.ganttView = ganttView;

            // Initialize other properties
            //
            this.SyncWithCurrencyManagerAfterRowDeletion = true;

            // Subscribe to the TasksManager Events
            //
            TaskManager taskManager = this.ganttView.TaskManager;
            // Dispose removes these same three task manager handlers and the gantt view
            // PropertyChanged handler. Any handler added here needs a matching removal there, or
            // the task manager keeps this grid alive after disposal.
            taskManager.VerticalScroll += new ScrollBarValueChangedHandler(this.TaskManager_VerticalScroll);
            taskManager.PropertyChanged += new TaskManagerPropertyChangedHandler(this.TaskManager_PropertyChanged);

            taskManager.TaskSortCriteriaChanged += new EventHandler(this.TaskManager_TaskSortCriteriaChanged);

            ((UltraControlBase)ganttView).PropertyChanged += new PropertyChangedEventHandler(this.ganttView_PropertyChanged);
        }

        /// <summary>
        /// Returns the UltraGanttView as the control to be passed into the UIElement for the grid.
        /// </summary>
        protected internal override Control ControlForGridDisplay 
        {
            // The grid's UI elements are drawn on and measured against the gantt view control,
            // because the grid's root element is part of the gantt view's element tree (see
            // CreateRootElement).
            get { return ganttView; }
        }

        internal override Rectangle ControlForGridDisplayClientAreaRectangle 
        { 
            get
            {
                // Uses the same rectangle as GridClientAreaRectangle: the gantt view's client area
                // cut to the grid area's width.
                return this.GridClientAreaRectangle;
            }
        }

        /// <summary>
        /// Releases the resources used by the object
        /// </summary>
        /// <param name="disposing">Bool indicating if this is being called as a result of disposing.</param>
        protected override void Dispose(bool disposing)
        {
            // The base is disposed first, and then the editors this class created on demand are
            // released. Each field is set to null after disposal, so a second Dispose call skips
            // it.
            base.Dispose(disposing);

            if (disposing)
            {
                if (this.expandableEditorWithText != null)
                {
                    this.expandableEditorWithText.ExpandedStateChanging -= new ExpandableEditorWithText.ExpandedStateChangingHandler(this.expandableEditorWithText_ExpandedStateChanging);
                    this.expandableEditorWithText.Dispose();
                    this.expandableEditorWithText = null;
                }

                if (this.calendarComboEditor != null)
                {
                    this.calendarComboEditor.Dispose();
                    this.calendarComboEditor = null;
                }

                if (this.calendarComboEditorProvider != null)
                {
                    this.calendarComboEditorProvider.Dispose();
                    this.calendarComboEditorProvider = null;
                }

                if (this.timeSpanEditor != null)
                {
                    this.timeSpanEditor.Dispose();
                    this.timeSpanEditor = null;
                }

                // Unsubscribe to the TasksManager Events
                //
                TaskManager taskManager = this.ganttView.TaskManager;
                // These removals mirror the constructor's subscriptions. A new delegate with the
                // same target and method compares equal, so each removal takes off the handler
                // added earlier.
                taskManager.VerticalScroll -= new ScrollBarValueChangedHandler(this.TaskManager_VerticalScroll);
                taskManager.PropertyChanged -= new TaskManagerPropertyChangedHandler(this.TaskManager_PropertyChanged);
                taskManager.TaskSortCriteriaChanged -= new EventHandler(this.TaskManager_TaskSortCriteriaChanged);

                ((UltraControlBase)this.ganttView).PropertyChanged -= new PropertyChangedEventHandler(this.ganttView_PropertyChanged);
            }
        }

        internal override Control EditorContainerControl
        {
            get { return this.ganttView; }
        }

        /// <summary>
        /// Keys that reach the hosted editor's container are sent to the gantt view, so its own
        /// keyboard handling sees them.
        /// </summary>
        internal override void EditorContainerControlOnKeyDown(KeyEventArgs e)
        {
            this.ganttView.OnKeyDownForwarded(e);
        }

        /// <summary>
        /// Returns or sets the font applied to the gantt view
        /// </summary>
        public override Font Font
        {
            // The font is owned by the gantt view. Setting it here always throws, so callers must
            // set Font on the gantt view instead.
            set { throw new NotSupportedException(); }

            get { return this.ganttView.Font; }
        }

        /// <summary>
        /// Default left-to-right order of the task columns: the 13 built-in fields take positions 0
        /// to 12, and custom columns follow in the order of CustomTaskColumns. For example, the
        /// custom column at index 1 of that list gets 13 + 1 = 14. Any other task field returns
        /// int.MaxValue, which places it after all others, and a column that maps to no task field
        /// uses the base default.
        /// </summary>
        internal override int GetDefaultColumnHeaderVisiblePosition(UltraGridColumn column)
        {
            TaskField? field = GanttViewUtilities.TaskFieldFromColumn(column);
            if (field.HasValue)
            {
                switch (field.Value)
                {
                    case TaskField.Name:
                        return 0;
                    case TaskField.Duration:
                        return 1;
                    case TaskField.StartDateTime:
                        return 2;
                    case TaskField.EndDateTime:
                        return 3;
                    case TaskField.Dependencies:
                        return 4;
                    case TaskField.Resources:
                        return 5;
                    case TaskField.Constraint:
                        return 6;
                    case TaskField.ConstraintDateTime:
                        return 7;
                    case TaskField.Deadline:
                        return 8;
                    case TaskField.Milestone:
                        return 9;
                    case TaskField.Notes:
                        return 10;
                    case TaskField.PercentComplete:
                        return 11;
                    case TaskField.Mode:
                        return 12;
                    case TaskField.Custom:
                        return 13 + this.ganttView.CalendarInfo.CustomTaskColumns.IndexOf(column.Key);
                    default:
                        return int.MaxValue;
                }
            }

            return base.GetDefaultColumnHeaderVisiblePosition(column);
        }

        /// <summary>
        /// Per-cell appearance comes from the task's own grid settings, looked up by column key.
        /// Those settings are read only when the task reports them as worth serializing. Rows whose
        /// list object is not a TaskProxy, and tasks without such settings, return false at once
        /// without asking the base. When a cell entry exists but holds no usable Appearance, the
        /// base decides.
        /// </summary>
        internal override bool GetExternalCellAppearance(UltraGridColumn column, UltraGridRow row, out Appearance appearance)
        {
            appearance = null;
            if (column == null || row == null)
                return false;

            TaskProxy proxy = row.ListObject as TaskProxy;
            if (proxy == null)
                return false;

            Task task = proxy.Task;
            TaskGridSettings gridSettings = task.ShouldSerializeGridSettings() ? task.GridSettings : null;
            if (gridSettings == null)
                return false;

            TaskCellSettings cellSettings;

            bool wasTaskCellSettingsFound = gridSettings.CellSettings.TryGetValue(column.Key, out cellSettings);

            if (wasTaskCellSettingsFound && cellSettings.ShouldSerializeAppearance())
            {
                UltraGridCell cell = row.Cells[column];

                Appearance cellAppearance = cellSettings.Appearance as Appearance;
                if (cellAppearance != null)
                {
                    appearance = cellAppearance;
                    return true;
                }
            }

            return base.GetExternalCellAppearance(column, row, out appearance);
        }

        /// <summary>
        /// Column-wide cell appearance comes from the gantt view's GridSettings.ColumnSettings,
        /// looked up by column key. It is used only when the gantt view reports its grid settings
        /// as worth serializing and the column entry has a serializable cell appearance. Otherwise
        /// the base decides.
        /// </summary>
        internal override bool GetExternalColumnCellAppearance(UltraGridColumn column, out AppearanceBase appearance)
        {
            appearance = null;
            if (column == null)
                return false;

            GridSettings gridSettings = this.ganttView.ShouldSerializeGridSettings()
                ? this.ganttView.GridSettings : null;

            if (gridSettings == null)
                return false;

            TaskColumnSettings taskColumnSettings;

            bool wasTaskColumnSettingSettingsFound = gridSettings.ColumnSettings.TryGetValue(column.Key, out taskColumnSettings);

            if (wasTaskColumnSettingSettingsFound && taskColumnSettings.ShouldSerializeCellAppearance())
            {
                Appearance cellAppearance = taskColumnSettings.CellAppearance as Appearance;
                if (cellAppearance != null)
                {
                    appearance = cellAppearance;
                    return true;
                }
            }

            return base.GetExternalColumnCellAppearance(column, out appearance);
        }

        /// <summary>
        /// Same lookup as the column cell appearance, but it reads the column entry's
        /// HeaderAppearance.
        /// </summary>
        internal override bool GetExternalColumnHeaderAppearance(UltraGridColumn column, out AppearanceBase appearance)
        {
            appearance = null;

            if (column == null)
                return false;

            GridSettings gridSettings = this.ganttView.ShouldSerializeGridSettings()
                ? this.ganttView.GridSettings : null;

            if (gridSettings == null)
                return false;

            TaskColumnSettings taskColumnSettings;

            bool wasTaskColumnSettingSettingsFound = gridSettings.ColumnSettings.TryGetValue(column.Key, out taskColumnSettings);

            if (wasTaskColumnSettingSettingsFound && taskColumnSettings.ShouldSerializeHeaderAppearance())
            {
                Appearance taskColumnSettingsAppearance = taskColumnSettings.HeaderAppearance as Appearance;
                if (taskColumnSettingsAppearance != null)
                {
                    appearance = taskColumnSettingsAppearance;
                    return true;
                }
            }

            return base.GetExternalColumnHeaderAppearance(column, out appearance);
        }

        /// <summary>
        /// Maps the gantt view's resolved view style onto the embedded editors' display style.
        /// Office2010 borrows the Office2007 editor style, Office2007 returns no style at all, and
        /// styles not listed here defer to the base.
        /// </summary>
        internal override EmbeddableElementDisplayStyle? GetExternalDisplayStyle()
        {
            switch (this.ganttView.ViewStyleResolved)
            {
                case Infragistics.Win.UltraWinSchedule.ViewStyle.Standard:
                    return EmbeddableElementDisplayStyle.OfficeXP;
                case Infragistics.Win.UltraWinSchedule.ViewStyle.Office2010:
                    return EmbeddableElementDisplayStyle.Office2007;
                case Infragistics.Win.UltraWinSchedule.ViewStyle.Office2007:
                    return null;
                case Infragistics.Win.UltraWinSchedule.ViewStyle.Office2003:
                    return EmbeddableElementDisplayStyle.Office2003;
                default:
                    return base.GetExternalDisplayStyle();
            }
        }

        /// <summary>
        /// Override-level appearances are supplied only for the layout-wide override, which is when
        /// band is null. A band-level request gets false and no appearance, so band overrides never
        /// inherit the gantt view's grid settings.
        /// </summary>
        internal override bool GetExternalOverrideCellAppearance(UltraGridBand band, out AppearanceBase appearance)
        {
            // SSP 9/21/07 BR26617 BR24627
            // No appearance for the band.
            // 
            if (null != band)
            {
                appearance = null;
                return false;
            }

            if (this.ganttView.ShouldSerializeGridSettings())
            {
                GridSettings gridSettings = this.ganttView.GridSettings;
                if (gridSettings.ShouldSerializeCellAppearance())
                {
                    appearance = gridSettings.CellAppearance;
                    return true;
                }
            }

            return base.GetExternalOverrideCellAppearance(band, out appearance);
        }

        /// <summary>
        /// Layout-level header appearance comes from GridSettings.ColumnHeaderAppearance under the
        /// same band-null rule as the cell override above.
        /// </summary>
        internal override bool GetExternalOverrideHeaderAppearance(UltraGridBand band, out AppearanceBase appearance)
        {
            // SSP 9/21/07 BR26617 BR24627
            // No appearance for the band.
            // 
            if (null != band)
            {
                appearance = null;
                return false;
            }

            if (this.ganttView.ShouldSerializeGridSettings())
            {
                GridSettings gridSettings = this.ganttView.GridSettings;
                if (gridSettings.ShouldSerializeColumnHeaderAppearance())
                {
                    appearance = gridSettings.ColumnHeaderAppearance;
                    return true;
                }
            }

            return base.GetExternalOverrideHeaderAppearance(band, out appearance);
        }

        /// <summary>
        /// Layout-level row appearance comes from GridSettings.RowAppearance under the same
        /// band-null rule.
        /// </summary>
        internal override bool GetExternalOverrideRowAppearance(UltraGridBand band, out AppearanceBase appearance)
        {
            // SSP 9/21/07 BR26617 BR24627
            // No appearance for the band.
            // 
            if (null != band)
            {
                appearance = null;
                return false;
            }

            if (this.ganttView.ShouldSerializeGridSettings())
            {
                GridSettings gridSettings = this.ganttView.GridSettings;
                if (gridSettings.ShouldSerializeRowAppearance())
                {
                    appearance = gridSettings.RowAppearance;
                    return true;
                }
            }

            return base.GetExternalOverrideRowAppearance(band, out appearance);
        }

        /// <summary>
        /// Layout-level row selector appearance comes from GridSettings.RowSelectorAppearance under
        /// the same band-null rule.
        /// </summary>
        internal override bool GetExternalOverrideRowSelectorAppearance(UltraGridBand band, out AppearanceBase appearance)
        {
            // SSP 9/21/07 BR26617 BR24627
            // No appearance for the band.
            // 
            if (null != band)
            {
                appearance = null;
                return false;
            }

            if (this.ganttView.ShouldSerializeGridSettings())
            {
                GridSettings gridSettings = this.ganttView.GridSettings;
                if (gridSettings.ShouldSerializeRowSelectorAppearance())
                {
                    appearance = gridSettings.RowSelectorAppearance;
                    return true;
                }
            }

            return base.GetExternalOverrideRowSelectorAppearance(band, out appearance);
        }

        /// <summary>
        /// Layout-level row selector header appearance comes from
        /// GridSettings.RowSelectorHeaderAppearance under the same band-null rule.
        /// </summary>
        internal override bool GetExternalOverrideRowSelectorHeaderAppearance(UltraGridBand band, out AppearanceBase appearance)
        {
            // SSP 9/21/07 BR26617 BR24627
            // No appearance for the band.
            // 
            if (null != band)
            {
                appearance = null;
                return false;
            }

            if (this.ganttView.ShouldSerializeGridSettings())
            {
                GridSettings gridSettings = this.ganttView.GridSettings;
                if (gridSettings.ShouldSerializeRowSelectorHeaderAppearance())
                {
                    appearance = gridSettings.RowSelectorHeaderAppearance;
                    return true;
                }
            }

            return base.GetExternalOverrideRowSelectorHeaderAppearance(band, out appearance);
        }

        /// <summary>
        /// Row appearance comes from the task's own RowAppearance. It is used only for TaskProxy
        /// rows whose task has serializable grid settings with a serializable row appearance;
        /// otherwise the base decides, or false is returned for non-task rows.
        /// </summary>
        internal override bool GetExternalRowAppearance(UltraGridRow row, out Appearance appearance)
        {
            appearance = null;
            if (row == null)
                return false;

            TaskProxy proxy = row.ListObject as TaskProxy;
            if (proxy == null)
                return false;

            Task task = proxy.Task;
            TaskGridSettings gridSettings =
                (task.ShouldSerializeGridSettings()) ? task.GridSettings : null;

            if (gridSettings == null)
                return false;


            TaskGridSettings taskSettings = null;

            taskSettings = (task.ShouldSerializeGridSettings()) ? task.GridSettings : null;

            if (taskSettings != null && taskSettings.ShouldSerializeRowAppearance())
            {
                Appearance rowAppearance = taskSettings.RowAppearance as Appearance;
                if (rowAppearance != null)
                {
                    appearance = rowAppearance;
                    return true;
                }
            }

            return base.GetExternalRowAppearance(row, out appearance);
        }

        /// <summary>
        /// Always returns true, so the gantt view alone decides whether columns can be moved. The
        /// result is AllowAll unless grid settings exist with AllowColumnMoving turned off, in
        /// which case it is None.
        /// </summary>
        internal override bool GetExternalAllowRowLayoutColMovingResolved(out GridBagLayoutAllowMoving externalGridBagLayoutAllowMoving)
        {
            // This function is to indicate when you need to update your external row layout columns information to
            // indicate whether the user can move a row layout column interactively.

            if (this.ganttView.ShouldSerializeGridSettings())
            {
                if (this.ganttView.GridSettings.AllowColumnMoving)
                    externalGridBagLayoutAllowMoving = GridBagLayoutAllowMoving.AllowAll;
                else
                    externalGridBagLayoutAllowMoving = GridBagLayoutAllowMoving.None;
            }
            else
            {
                externalGridBagLayoutAllowMoving = GridBagLayoutAllowMoving.AllowAll;
            }

            return true;
        }

        /// <summary>
        /// Always supplies a color. It is taken from the grid settings when they are worth
        /// serializing, and otherwise from the GridSettings default constant.
        /// </summary>
        internal override bool GetExternalSelectionOverlayColor(out Color externalColor)
        {
            if (this.ganttView.ShouldSerializeGridSettings())
            {
                externalColor = this.ganttView.GridSettings.SelectionOverlayColor;
            }
            else
            {
                externalColor = GridSettings.DEFAULT_SELECTIONOVERLAYCOLOR;
            }

            return true;
        }

        /// <summary>
        /// Same pattern as the overlay color, using the border color setting or its default
        /// constant.
        /// </summary>
        internal override bool GetExternalSelectionOverlayBorderColor(out Color externalColor)
        {
            if (this.ganttView.ShouldSerializeGridSettings())
            {
                externalColor = this.ganttView.GridSettings.SelectionOverlayBorderColor;
            }
            else
            {
                externalColor = GridSettings.DEFAULT_SELECTIONOVERLAYBORDERCOLOR;
            }

            return true;
        }

        /// <summary>
        /// Same pattern for the overlay border thickness. Without grid settings the thickness is 3
        /// pixels.
        /// </summary>
        internal override bool GetExternalSelectionOverlayBorderThickness(out int externalThickness)
        {
            if (this.ganttView.ShouldSerializeGridSettings())
            {
                externalThickness = this.ganttView.GridSettings.SelectionOverlayBorderThickness;
            }
            else
            {
                externalThickness = 3;
            }

            return true;
        }

        /// <summary>
        /// Vertical mouse panning in the grid is allowed exactly when the gantt view's scroll
        /// manager has vertical scrolling enabled.
        /// </summary>
        internal override bool? GetExternalSupportsVerticalMousePanning(ColScrollRegion colScrollRegion)
        {
            return this.ganttView.ScrollManager.VScrollEnabled;
        }

        /// <summary>
        /// Summary tasks get a bold font by default. This applies only when bold is requested and
        /// no earlier appearance has set it. The bold flag is then cleared from requestedProps so
        /// the base does not resolve it again. Proxy resolution passes are skipped.
        /// </summary>
        internal override void ResolveExternalCellAppearanceDefaults(UltraGridRow row, UltraGridColumn column, ref AppearanceData appData, ref AppearancePropFlags requestedProps, bool cellAppearanceOnly, bool forceSelected, ForceActive forceActive, bool isMergedCell, bool hotTrackingCell, bool hotTrackingRow, bool isProxyResolution)
        {
            if (!isProxyResolution)
            {
                Task task = GanttViewUtilities.GetTaskFromGridRow(row);

                if (task != null && task.IsSummary &&
                    0 != (requestedProps & AppearancePropFlags.FontBold) &&
                    !appData.HasPropertyBeenSet(AppearancePropFlags.FontBold))
                {
                    appData.FontData.Bold = DefaultableBoolean.True;
                    requestedProps &= ~AppearancePropFlags.FontBold;
                }
            }

            base.ResolveExternalCellAppearanceDefaults(row, column, ref appData, ref requestedProps, cellAppearanceOnly, forceSelected, forceActive, isMergedCell, hotTrackingCell, hotTrackingRow, isProxyResolution);
        }

        /// <summary>
        /// Vertical panning is handed to the gantt view's scroll manager instead of scrolling only
        /// the grid, and returning true marks the pan as handled.
        /// </summary>
        internal override bool ExternalOnMousePanVertical(int delta)
        {
            this.ganttView.ScrollManager.ProcessMousePan(System.Windows.Forms.Orientation.Vertical, delta);
            return true;
        }

        #region GridClientAreaRectangle

        /// <summary>
        /// Height comes from the gantt view's client rectangle and width from the resize manager's
        /// grid area width. For example, with an 800×600 client area and a 300-pixel grid area, the
        /// result is (0, 0, 300, 600).
        /// </summary>
        internal override Rectangle GridClientAreaRectangle
        {
            get
            {
                Rectangle gridAreaRect = ((Control)ganttView).ClientRectangle;

                ResizeManager resizeManager = this.ganttView.ResizeManager;
                gridAreaRect.Width = resizeManager.GridAreaWidth;

                return gridAreaRect;
            }
        }

        #endregion //GridClientAreaRectangle

        /// <summary>
        /// Overridden. Called after columns have been moved or swapped.
        /// </summary>
        /// <param name="e"></param>
        protected override void OnAfterColPosChanged(AfterColPosChangedEventArgs e)
        {
            // For a move, visible positions are re-synced for every column in the first moved
            // header's layout. For a hide or show, only the first header's column has its
            // visibility synced back into the column settings.
            switch (e.ColumnPosChangedType)
            {
                case PosChangedType.Moved:
                    this.ganttView.SynchTaskColumnSettingsVisiblePosition(e.ColumnHeaders[0].Column.Band.Layout);
                    break;
                case PosChangedType.HiddenStateChanged:
                    this.ganttView.SynchTaskColumnSettingsVisibility(e.ColumnHeaders[0].Column);
                    break;
            }

            base.OnAfterColPosChanged(e);
        }

        /// <summary>
        /// Called in response to the handle getting created.
        /// </summary>
        /// <param name="e"></param>
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
        }

        /// <summary>
        /// Called when a new layout has been instantiated for the grid
        /// </summary>
        /// <param name="e">Provides initialization info for the new layout.</param>
        protected override void OnInitializeLayout(InitializeLayoutEventArgs e)
        {
            // Forces a fixed shape on each new layout after the base has run: one band,
            // column-based row layout, single row selection, and row index numbers in the row
            // selectors.
            base.OnInitializeLayout(e);

            UltraGridLayout layout = e.Layout;
            UltraGridBand band = layout.Bands[0];
            UltraGridOverride ovr = layout.Override;

            // Scroll-window blitting is turned off because the grid draws inside the gantt view's
            // element tree.
            layout.UseScrollWindow = UseScrollWindow.None;
            band.RowLayoutStyle = RowLayoutStyle.ColumnLayout;
            layout.MaxBandDepth = 1;
            layout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand;

            ovr.RowSizing = RowSizing.AutoFree;
            ovr.RowSizingArea = RowSizingArea.EntireRow;
            ovr.AllowRowLayoutLabelSizing = RowLayoutSizing.Horizontal;

            // Cells and columns cannot be selected and only one row can be selected at a time.
            // OnAfterRowActivate relies on this to keep the active row as the single selected row.
            ovr.SelectTypeCell = SelectType.None;
            ovr.SelectTypeCol = SelectType.None;
            ovr.SelectTypeRow = SelectType.Single;

            ovr.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex;
            ovr.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton;

            string rowSelectorAppName = "RowSelectorAppearance";
            // Reuses the named appearance when an earlier layout initialization already added it,
            // so initializing the layout again does not try to add the same key twice.
            Appearance rowSelectAppearance = layout.Appearances.Exists(rowSelectorAppName) ? layout.Appearances[rowSelectorAppName] : layout.Appearances.Add(rowSelectorAppName);
            rowSelectAppearance.TextHAlign = HAlign.Center;
            ovr.RowSelectorAppearance = rowSelectAppearance; ;

            // Clearing the row selector images leaves the selectors showing only the centered row
            // index numbers.
            layout.RowSelectorImages.ActiveRowImage = null;
            layout.RowSelectorImages.DataChangedImage = null;

            // MRS 8/13/2008 - BR35214
            layout.RowSelectorImages.ActiveAndDataChangedImage = null;

            // Setup the ColumnsCollection
            //
            foreach (UltraGridColumn column in band.Columns)
            {
                // String columns are made non-nullable through the grid's Nullable setting.
                if (column.DataType == typeof(string))
                    column.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Nothing;

                // Columns whose key is not a sortable task field get a disabled sort indicator, so
                // header clicks never add them to the sort.
                if (!SortedTaskField.IsFieldSortable(column.Key))
                {
                    column.SortIndicator = SortIndicator.Disabled;
                }

                column.Header.Caption = this.ganttView.GetResolvedColumnHeaderText(column);
            }

            // Do this after properly resolving the column captions.
            band.Columns["Notes"].Style = ColumnStyle.FormattedText;

            // Only the horizontal scrollbar is shown. Vertical position is driven from outside
            // through TaskManager_VerticalScroll.
            layout.Scrollbars = Scrollbars.Horizontal;

            // Header heights start at the gantt view's column header area height. Later changes
            // arrive through TaskManager_PropertyChanged.
            SetColumnHeaderHeights(this.ganttView.Metrics.ColumnHeaderAreaHeight);

            // External multi-column sorting: header clicks change sort indicators, and
            // OnAfterSortChange turns them into task SortedFields.
            ovr.HeaderClickAction = HeaderClickAction.ExternalSortMulti;

            ganttView.SynchGridColumnProperties(layout);
            ganttView.SynchTaskColumnSettingsEditor(layout);

            // After the gantt view has synced its column properties, any column settings entry
            // still holding the unset position -1 receives the default position from
            // GetDefaultColumnHeaderVisiblePosition.
            foreach (UltraGridColumn column in layout.Bands[0].Columns)
            {
                TaskColumnSettings taskColumnSettings = this.ganttView.GridSettings.ColumnSettings[column.Key];

                if (taskColumnSettings.VisiblePosition == -1)
                    taskColumnSettings.VisiblePosition = GetDefaultColumnHeaderVisiblePosition(column);
            }

            // When grid settings are worth serializing, their resolved row selector header style
            // replaces the column chooser button set earlier.
            if (this.ganttView.ShouldSerializeGridSettings())
                ovr.RowSelectorHeaderStyle = this.ganttView.GridSettings.RowSelectorHeaderStyleResolved;

            // Flat mode follows the gantt view, and ganttView_PropertyChanged keeps it in step
            // afterwards.
            base.UseFlatMode = this.ganttView.UseFlatMode;
        }

        /// <summary>
        /// Called when a new row has been instantiated and before it is initialized by the layout.
        /// </summary>
        /// <param name="e">Provides the initialization info for the new row.</param>
        protected override void OnInitializeRow(InitializeRowEventArgs e)
        {
            base.OnInitializeRow(e);

            // The cast assumes every bound row's list object is a TaskProxy; any other object
            // makes it throw.
            TaskProxy proxy = ((TaskProxy)e.Row.ListObject);

            // Initialize the row's height first so that we don't compound the tasks height
            //
            if (false == e.ReInitialize)
            {
                Task task = proxy.Task;

                // A stored row height is applied only on first initialization and only when the
                // task has one. Reinitialization leaves the current height alone.
                if (task.ShouldSerializeRowHeight())
                {
                    e.Row.Height = ganttView.GetTaskRowHeight(task);
                }
            }

            // Now Raise the Initialize Row Event.
            InitializeTaskGridRowEventArgs eArgs = new InitializeTaskGridRowEventArgs(proxy.Task, e.ReInitialize);
            // The task row event is raised on every initialization, and the ReInitialize flag is
            // passed along so handlers can tell first-time from repeated calls.
            ganttView.OnInitializeTaskGridRow(eArgs);

            // Visibility is applied last and taken from the proxy's resolved visibility, so it is
            // set again each time the row is initialized.
            e.Row.Hidden = !proxy.GetVisibleResolved();
        }

        /// <summary>
        /// Overridden. Called just before rows are about to get deleted. 
        /// </summary>
        /// <param name="e"></param>
        protected override void OnBeforeRowsDeleted(BeforeRowsDeletedEventArgs e)
        {
            // The grid's own delete prompt is always suppressed.
            e.DisplayPromptMsg = false;

            // More than one row at a time is refused; the deleting event is only raised when the
            // deletion has not already been cancelled.
            if (e.Rows.Length != 1)
                e.Cancel = true;

            // If the row is owned by a TaskProxy, then fire the Task Deleting event.
            //
            Task task = e.Rows[0].ListObject is TaskProxy ? ((TaskProxy)e.Rows[0].ListObject).Task : null;
            // The gantt view's task deleting result becomes the cancel flag, so it can veto a
            // single-row delete that was not already cancelled.
            if (!e.Cancel)
                e.Cancel = ganttView.RaiseTaskDeleting(task);

            base.OnBeforeRowsDeleted(e);
        }

        internal void ResetFirstDrawFlagInternal()
        {
            // Lets the gantt view reach the protected ResetFirstDrawFlag.
            base.ResetFirstDrawFlag();
        }

        // SSP 9/5/07 BR26268
        // Overrode CreateRootElement so we can parent the underlying root element under
        // the divider splitter element. Overrode return the proper root element with only
        // the grid area.
        // 
        GridAreaUIElement rootElement;
        /// <summary>
        /// The grid's own root element, built for the display layout. Key processing and
        /// pre-mouse-down handling go through it, and both do nothing while it is still null.
        /// </summary>
        UltraGridUIElement realGridUIElement;

        /// <summary>
        /// Returns the gantt view's grid area element as the root instead of the base root. It is
        /// cached once found and stays null if the gantt view's element is not an
        /// UltraGanttViewUIElement. The base element is still created for the display layout and
        /// kept in realGridUIElement.
        /// </summary>
        internal override UIElement CreateRootElement(UltraGridLayout layout)
        {
            if (null == this.rootElement)
            {
                UltraGanttViewUIElement elem = null;
                if (null != this.ganttView)
                    elem = this.ganttView.UIElement as UltraGanttViewUIElement;

                if (null != elem)
                    this.rootElement = elem.GridAreaElement;
            }

            if (layout.IsDisplayLayout)
                this.realGridUIElement = (UltraGridUIElement) base.CreateRootElement(layout);

            return this.rootElement;
        }

        // SSP 9/18/07 BR25875
        // Override OnMouseWheel so the UltraGanttView can process mouse wheel and the mouse wheel infrastructure
        // is consistent with all the controls which implement IMouseWheelSupport. UltraGridBase control already
        // implements IMouseWheelSupport so if we don't do this here then the infrastructure will call
        // UltraGridBase.OnMouseWheel which will eventually call our UltraGridUIElement's MouseWheel which will cause
        // the grid area to scroll only. We want to bypass that on the gantt view.
        // 
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            // The base is not called, so wheel input goes only to the gantt view's handler.
            ganttView.InternalOnMouseWheel(e);
        }

        protected override void OnAfterRowResize(RowEventArgs e)
        {
            base.OnAfterRowResize(e);

            // The padded height is stored, so the value saved on the task includes row padding.
            ProcessRowResize(e.Row, e.Row.HeightIncludingPadding);
        }

        protected override void OnAfterRowLayoutItemResized(AfterRowLayoutItemResizedEventArgs e)
        {
            // A resized cell layout item means a row height change. A resized column or column
            // header means a width change that is synced into the column settings.
            UltraGridRow row = (e.RowLayoutItem as RowAutoSizeLayoutManagerHolder.CellLayoutItem)?.Row;
            if (row != null)
            {
                ProcessRowResize(row, e.ItemTargetSize.Height);
            }

            var column = e.RowLayoutItem as UltraGridColumn;
            if (column == null)
            {
                var columnHeader = e.RowLayoutItem as Infragistics.Win.UltraWinGrid.ColumnHeader;
                if (columnHeader != null)
                    column = columnHeader.Column;
            }

            if (column != null)
            {
                this.ganttView.SynchTaskColumnSettingsWidth(column);
            }

            base.OnAfterRowLayoutItemResized(e);

            if (row != null)
            {
                // The row-resized notification fires only for row resizes, after the base has
                // handled the event, and reports the row's height after the change.
                this.ganttView.UIActionNotifier.FireEvent(
                    GanttViewUINotification.GridRowResized,
                    new GridRowResizedEventArgs(UIAction.MouseDrag, row, row.Height));
            }
        }

        private void ProcessRowResize(UltraGridRow row, int newHeight)
        {
            if (row == null)
                return;

            TaskProxy proxy = row.ListObject as TaskProxy;
            if (proxy != null)
            {
                // The new height is stored on the task's proxy, and this grid is passed in as the
                // source of the change.
                proxy.SetRowHeight(this, newHeight);
            }
        }

        /// <summary>
        /// Overridden. Called after the active cell has entered edit mode.
        /// </summary>
        protected override void OnAfterEnterEditMode()
        {
            base.OnAfterEnterEditMode();
        }

        /// <summary>
        /// Only errors that come from a TaskException or name a cell are handled here. Those are
        /// cancelled and shown in an exclamation message box, using the exception's message for
        /// task exceptions or a generic text built from the invalid value and the column key. Other
        /// errors keep the base behavior.
        /// </summary>
        protected override void OnError(ErrorEventArgs e)
        {
            base.OnError(e);

            DataErrorInfo errorInfo = e.DataErrorInfo;
            Exception exception = errorInfo?.Exception;
            bool isTextParseException = exception is TaskException;

            UltraGridCell cell = errorInfo?.Cell;
            var column = cell?.Column;
            if (isTextParseException || null != column)
            {
                e.Cancel = true;

                string messageBoxTitle = isTextParseException ? SR.GetString("Grid_Error_MessageBoxTitle_TaskException") : SR.GetString("Grid_Error_MessageBoxTitle_Generic");

                string messageBoxText = isTextParseException ? exception.Message : column != null ? SR.GetString("Grid_Error_MessageBoxText_Generic", errorInfo.InvalidValue, column.Key) : errorInfo.ErrorText;

                UltraMessageBoxManager.Show
                (
                    messageBoxText,
                    messageBoxTitle,
                    System.Windows.Forms.MessageBoxButtons.OK,
                    System.Windows.Forms.MessageBoxIcon.Exclamation
                );
            }
        }

        /// <summary>
        /// Supplies a value list only for the Constraint column of a task row, and only when the
        /// column has no value list of its own. Summary and normal tasks get different cached lists
        /// from the gantt view; every other case returns null.
        /// </summary>
        internal override IValueList GetDefaultValueList(UltraGridRow row, UltraGridColumn column)
        {
            if (row == null ||
                column == null ||
				// SSP 9/18/10 - GanttView 10.2 Schedule Tasks Performance BR25520 BR25521 BR25522 BR25523
				// Applicable only if the column has no ValueList applied to it.
				// 
				column.ValueList != null)
                return null;

            IValueList valueList = null;

            TaskProxy proxy = row != null ? row.ListObject as TaskProxy : null;
            Task task = proxy != null ? proxy.Task : null;
            if (task != null)
            {
                bool isTaskSummary = task.IsSummary;

                switch (column.Key)
                {
                    case "Constraint":
						// SSP 9/18/10 - GanttView 10.2 Schedule Tasks Performance BR25520 BR25521 BR25522 BR25523
						// Use cached value lists because we can't create new value lists when we don't know if they'll
						// be used.
						// 
                        valueList = isTaskSummary ? this.ganttView.TaskContraintValueListSummary : this.ganttView.TaskContraintValueList;
                        break;
                    default:
                        break;
                }
            }

            return valueList; 
        }

        /// <summary>
        /// Overridden. Notifcation that the sort has just changed.
        /// </summary>
        /// <param name="e"></param>
        protected override void OnAfterSortChange(BandEventArgs e)
        {
            // The base runs first. The guard then stops a nested sort change from pushing the sort
            // again while a push is already under way.
            base.OnAfterSortChange(e);

            if (this.isInAfterSortChange)
                return;

            try
            {
                this.isInAfterSortChange = true;

                SortedColumnsCollection sortedColumns = e.Band.SortedColumns;
                int count = sortedColumns.Count;

                List<SortedTaskField> list = new List<SortedTaskField>(count);

                for (int i = 0; i < count; i++)
                {
                    UltraGridColumn column = sortedColumns[i];

                    // Only columns with an ascending or descending indicator whose key is a
                    // sortable task field are carried over, in the band's sort order. For example,
                    // Duration ascending followed by Name descending becomes [(Duration,
                    // Ascending), (Name, Descending)].
                    if (column.SortIndicator != SortIndicator.None && column.SortIndicator != SortIndicator.Disabled &&
                        SortedTaskField.IsFieldSortable(column.Key))
                    {
                        var sortOrder = column.SortIndicator == SortIndicator.Ascending ? SortOrder.Ascending : SortOrder.Descending;
                        list.Add(new SortedTaskField(column.Key, sortOrder));
                    }
                }

                // The flag is still set during this call, so the sort-criteria notification it
                // triggers does not run SynchronizeSortedColumns back into the grid.
                this.ganttView.CalendarInfo.Tasks.SortedFields.AddRange(list, true, true);
            }
            finally
            {
                // Cleared in finally so that a failing AddRange does not leave sync from the task
                // side blocked for good.
                this.isInAfterSortChange = false;
            }
        }

        /// <summary>
        /// Keys are handed to the real grid element and ignored until CreateRootElement has created
        /// it.
        /// </summary>
        internal void ProcessKeyDown(KeyEventArgs e)
        {
            if ( null != this.realGridUIElement )
                this.realGridUIElement.ProcessKeyDown(e);
        }

        /// <summary>
        /// Draws the sort arrow as a filled, outlined triangle centered in bounds. It returns
        /// false, drawing nothing, when there is no indicator or it is disabled. Empty fore and
        /// border colors fall back to system colors.
        /// </summary>
        internal override bool DrawSortIndicator(UltraGridColumn column, Rectangle bounds, Size indicatorSize, ref UIElementDrawParams drawParams)
        {
            if (column == null || column.SortIndicator == SortIndicator.None || column.SortIndicator == SortIndicator.Disabled)
                return false;

            bool isUpArrow = column.SortIndicator == SortIndicator.Ascending;

            bool enabled = column.Header.Enabled;

            Color color = enabled ? drawParams.AppearanceData.ForeColor : drawParams.AppearanceData.ForeColorDisabled;
            if (color.IsEmpty)
                color = enabled ? System.Drawing.SystemColors.GrayText : System.Drawing.SystemColors.ControlDark;

            Color borderColor = drawParams.AppearanceData.BorderColor;
            if (borderColor.IsEmpty)
                borderColor = System.Drawing.SystemColors.ControlDarkDark;

            // Even sizes are reduced by one so the apex sits on a whole center pixel. For example,
            // an 8×6 indicator in bounds (10, 10, 20, 20) becomes 7×5 at (17, 18), with middle
            // (20, 20). An up arrow then runs from (17, 22) to (23, 22) up to the apex at (20,
            // 18).
            if (indicatorSize.Width % 2 == 0)
                indicatorSize.Width -= 1;

            if (indicatorSize.Height % 2 == 0)
                indicatorSize.Height -= 1;

            Rectangle rect = bounds;

            rect.X += bounds.Width / 2;
            rect.X -= indicatorSize.Width / 2;

            rect.Y += bounds.Height / 2;
            rect.Y -= indicatorSize.Height / 2;

            rect.Size = indicatorSize;

            Point middle = new Point(rect.X + rect.Width / 2, rect.Y + rect.Height / 2);

            Graphics graphics = drawParams.Graphics;

            // JJD 11/24/08 - TFS11631
            // Wrap pen and brush in using statements. Also switch to anti-aliasing
            // mode when we cut over to drawing with a GraphicsPath.
            using (Pen pen = new Pen(borderColor))
            {
            using (Brush brush = new SolidBrush(color))
            {
                using(GraphicsPath path = new GraphicsPath())
                {
            // The caller's smoothing mode is saved and restored in finally, because anti-aliasing
            // is switched on only for this path.
            SmoothingMode smoothingMode = graphics.SmoothingMode;
            try
            {
                        graphics.SmoothingMode = SmoothingMode.AntiAlias;

            if (isUpArrow)
            {
                path.AddLine(rect.X, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1);
                path.AddLine(rect.Right - 1, rect.Bottom - 1, middle.X, rect.Y);
                path.AddLine(middle.X, rect.Y, rect.X, rect.Bottom - 1);
            }
            else
            {
                path.AddLine(rect.X, rect.Y, rect.Right - 1, rect.Y);
                path.AddLine(rect.Right - 1, rect.Y, middle.X, rect.Bottom - 1);
                path.AddLine(middle.X, rect.Bottom - 1, rect.X, rect.Y);
            }
            graphics.FillPath(brush, path);
            graphics.DrawPath(pen, path);
                    }
                    finally
                    {
                        graphics.SmoothingMode = smoothingMode;
        }
                }
            }
            }

            return true;
        }

        /// <summary>
        /// Cell activation comes from the task's resolved settings for the column key. Rows without
        /// a task return null, meaning no override.
        /// </summary>
        internal override Activation? GetCellActivationResolved(UltraGridRow row, UltraGridColumn column)
        {
            TaskProxy proxy = row != null ? row.ListObject as TaskProxy : null;
            Task task = proxy != null ? proxy.Task : null;

            if (task == null)
                return null;

            ResolvedTaskSettings settings = this.ganttView.GetResolvedTaskSettings(task);
            return settings.GetCellActivation(column.Key);
        }

        /// <summary>
        /// Overridden. Called just before a row is about to be activated but after it is 
        /// deactivated. You can change the current row by changing the row passed in.
        /// </summary>
        /// <param name="e">A RowEventArgs obejct that specified a row to activate.</param>
        protected override void OnBeforeRowActivate(RowEventArgs e)
        {
            base.OnBeforeRowActivate(e);

            // Passes the row captured in OnBeforeRowDeactivate as the previous active row, because
            // by this point that row has already been deactivated.
            this.ganttView.RaiseActiveTaskChanging(this.lastActiveRow, e.Row);
        }

        /// <summary>
        /// Called after a row has become the active row.
        /// </summary>
        ///
        protected override void OnAfterRowActivate()
        {
            base.OnAfterRowActivate();

            // SSP 7/25/05 MR7
            // In UltraGanttView we want only one row to be active and selected at a time.
            // 
            UltraGridRow activeRow = this.ActiveRow;
            // Keeps the active row as the only selected row, and clears the selection when no row
            // is active.
            if (activeRow != null)
                activeRow.Selected = true;
            else
                this.Selected.Rows.Clear();
            ganttView.RaiseActiveTaskChanged();
        }

        /// <summary>
        /// Called before a cell is about to be activated but after it is 
        /// deactivated. 
        /// </summary>
        /// <param name="e">A CancelableCellEventArgs obejct that specified the cell to activate.</param>
        protected override void OnBeforeCellActivate(CancelableCellEventArgs e)
        {
            base.OnBeforeCellActivate(e);

            if ( e.Cancel == false )
            {
                // The gantt view is asked only when nothing has cancelled yet, and OR-ing keeps an
                // earlier cancel in place.
                e.Cancel |= ganttView.RaiseCellActivating(e.Cell);
            }
        }

        /// <summary>
        /// Called before the active cell is deactivated
        /// </summary>
        protected override void OnBeforeCellDeactivate(CancelEventArgs e)
        {
            base.OnBeforeCellDeactivate(e);

            if ( e.Cancel == false )
            {
                // Same pattern as cell activation: the gantt view's result can only add a cancel,
                // never remove one.
                e.Cancel |= ganttView.RaiseCellDeactivating();
            }
        }

        /// <summary>
        /// Called after a cell has become active.
        /// </summary>
        protected override void OnAfterCellActivate()
        {
            base.OnAfterCellActivate();

            ganttView.RaiseCellActivated();
        }

        protected override void OnAfterRowRegionScroll(RowScrollRegionEventArgs e)
        {
            base.OnAfterRowRegionScroll(e);
        }

        #region GetMinimumBandHeadersHeight

        // The minimum height of the band headers is the preferred label height of the first column.
        // 
        internal override int? GetMinimumBandHeadersHeight(UltraGridBand band)
        {
            // SetColumnHeaderHeights gives every column the same label height, so the first
            // column's height stands for all. A band with no columns returns null.
            if (band.Columns.Count > 0)
                return band.Columns[0].RowLayoutColumnInfo.PreferredLabelSize.Height;

            return null;
        }

        #endregion // GetMinimumBandHeadersHeight

        protected override void OnAfterRowsDeleted()
        {
            // The task deleted event is raised before the base handles the deletion.
            this.ganttView.RaiseTaskDeleted();
            base.OnAfterRowsDeleted();
        }

        /// <summary>
        /// Tasks whose resolved settings are disabled make their row NoEdit. Enabled tasks and
        /// non-task rows return null, which leaves activation to the grid.
        /// </summary>
        internal override Activation? GetRowActivation(UltraGridRow row)
        {
            TaskProxy proxy = GanttViewUtilities.ToTaskProxy(row);
            Task task = proxy != null ? proxy.Task : null;

            if (task != null)
            {
                ResolvedTaskSettings gridSettings = this.ganttView.GetResolvedTaskSettings(task);
                if (gridSettings != null)
                    return gridSettings.Enabled ? (Activation?)null : Activation.NoEdit;
            }

            return null;
        }

        // SSP 7/25/05 MR7
        // 
        UltraGridRow lastActiveRow;

        // SSP 7/25/05 MR7
        // 
        protected override void OnBeforeRowDeactivate(CancelEventArgs e)
        {
            // Records the row that is about to lose activation, for OnBeforeRowActivate to report.
            this.lastActiveRow = this.ActiveRow;
            base.OnBeforeRowDeactivate(e);
        }

        // SSP 8/24/05
        // Overrode GetCachedGraphics so we can get the graphics from the
        // print document if they are printing.
        //
        internal override Graphics GetCachedGraphics(bool isPrint)
        {
            // While the gantt view has its own print document, measurement graphics come from that
            // document instead of the grid's cache.
            UltraGanttViewPrintDocument ganttViewPrintDocument = this.ganttView.PrintDocument as UltraGanttViewPrintDocument;
            if (null != ganttViewPrintDocument)
            {
                return ganttViewPrintDocument.GetMeasurementGraphics();
            }

            return base.GetCachedGraphics(isPrint);
        }

        // SSP 8/24/05
        // Overrode ReleaseCachedGraphics to return graphics provided to us
        // by the gantt view's printdocument.
        //
        internal override void ReleaseCachedGraphics(bool isPrint, Graphics gr)
        {
            // Graphics from the print document are not passed to the base release, matching where
            // GetCachedGraphics got them.
            UltraGanttViewPrintDocument ganttViewPrintDocument = this.ganttView.PrintDocument as UltraGanttViewPrintDocument;
            if (null != ganttViewPrintDocument)
            {
                return;
            }

            base.ReleaseCachedGraphics(isPrint, gr);
        }

        // SSP 9/20/05 BR06595
        // 
        protected override void OnCellChange(CellEventArgs e)
        {
            // The base handles the change first, and then the gantt view is notified.
            base.OnCellChange(e);

            this.ganttView.RaiseCellChange();
        }

        #region PRIVATE CODE



        /// <summary>
        /// Lets the gantt view reach the protected IsInputChar.
        /// </summary>
        internal bool IsInputCharInternal(char charCode)
        {
            return base.IsInputChar(charCode);
        }

        /// <summary>
        /// Lets the gantt view reach the protected IsInputKey.
        /// </summary>
        internal bool IsInputKeyInternal(Keys keyData)
        {
            return base.IsInputKey(keyData);
        }

        private void TaskManager_VerticalScroll(ScrollBarInfo sender, int firstRowIndex)
        {
            // The task manager's first visible row index becomes the first row of the first row
            // scroll region. The index is used directly, so it must fall within Rows.
            this.DisplayLayout.RowScrollRegions[0].FirstRow = this.Rows[firstRowIndex];
        }

        private void TaskManager_PropertyChanged(TaskManager sender, TaskManagerPropertyChangedEventArgs e)
        {
            switch (e.ChangeType)
            {
                case TaskManagerPropertyChangedType.ColumnHeaderAreaHeight:
                    // For a header height change, the context carries the new height in pixels,
                    // and it is applied to every column's label.
                    int height = (int)e.Context;
                    SetColumnHeaderHeights(height);
                    break;

                case TaskManagerPropertyChangedType.RowHeight:
                    // For a row height change, the context carries a zero-based row index. The
                    // height is applied only when that row exists and its proxy's RowNumber is the
                    // index plus one. For example, index 4 updates Rows[4] only if its proxy
                    // reports RowNumber 5; otherwise nothing happens.
                    int rowNumber = (int)e.Context;
                    UltraGridRow row = rowNumber >= 0 && rowNumber < this.Rows.Count ? this.Rows[rowNumber] : null;
                    TaskProxy proxy = row != null ? row.ListObject as TaskProxy : null;
                    if (proxy != null && proxy.RowNumber == rowNumber + 1)
                    {
                        row.Height = this.ganttView.GetTaskRowHeight(proxy.Task);
                    }
                    break;

                case TaskManagerPropertyChangedType.ExpandedStateChanged:
                    // A change in expanded state only repaints the rows; the rows are not
                    // re-created.
                    this.Rows.Refresh(RefreshRow.RefreshDisplay);
                    break;
            }
        }

        private void TaskManager_TaskSortCriteriaChanged(object sender, EventArgs e)
        {
            this.SynchronizeSortedColumns();
        }

        /// <summary>
        /// Synchs the sort indicators in the grid with the sort criteria used by the calendar
        /// </summary>
        private void SynchronizeSortedColumns()
        {
            // Rebuilds the grid's sort indicators from the tasks' SortedFields and skips fields
            // whose order is None. For example, [(Name, Descending), (Duration, None)] becomes
            // {Name: Descending}. It does nothing while OnAfterSortChange is writing the sort, and
            // nothing before band zero exists.
            if (!this.isInAfterSortChange)
            {
                UltraGridBand band = this.DisplayLayout.BandZero;
                if (band != null)
                {
                    UltraCalendarInfo calendarInfo = this.ganttView.CalendarInfo;
                    SortedTaskFieldsCollection sortedFields = calendarInfo.Tasks.SortedFields;
                    List<SortedTaskField> sortedFieldsList = sortedFields.InternalList;

                    Dictionary<string, SortIndicator> keyToSortIndicatorMap =
                        new Dictionary<string, SortIndicator>(sortedFieldsList.Count);
                    for (int i = 0; i < sortedFieldsList.Count; i++)
                    {
                        SortedTaskField field = sortedFieldsList[i];
                        if (field.SortOrder == SortOrder.None)
                            continue;

                        SortIndicator sortIndicator = field.SortOrder == SortOrder.Descending
                            ? SortIndicator.Descending
                            : SortIndicator.Ascending;

                        keyToSortIndicatorMap.Add(field.Key, sortIndicator);
                    }

                    band.SortedColumns.InitializeFrom(keyToSortIndicatorMap);
                }
            }
        }

        /// <summary>
        /// Sets the preferred label height of every column to the specified value
        /// </summary>
        private void SetColumnHeaderHeights( int value )
        {
            // Changes only the height of each column's preferred label size and keeps its width.
            // It does nothing when there is no band zero.
            UltraGridBand band = this.DisplayLayout.BandZero;
            ColumnsCollection columns = band != null ? band.Columns : null;

            if (columns == null)
                return;

            for (int i = 0, count = columns.Count; i < count; i++)
            {
                UltraGridColumn column = columns[i];
                Size size = column.RowLayoutColumnInfo.PreferredLabelSize;
                column.RowLayoutColumnInfo.PreferredLabelSize = new Size(size.Width, value);
            }
        }

        #region ExitEditMode

        /// <summary>
        /// Returns false only when a cell is in edit mode and its ExitEditMode call returns true;
        /// otherwise it returns true. The expandable editor handlers stop when this returns false,
        /// so no expand, collapse or indent happens while an edit is still open.
        /// </summary>
        internal bool ExitEditMode()
        {
            UltraGridCell activeCell = this.ActiveCell; 
            if ( null != activeCell && activeCell.IsInEditMode && activeCell.ExitEditMode(false, false) )
                return false;

            return true;
        }

        #endregion // ExitEditMode

        /// <summary>
        /// Adds gantt view state bits to the base state only when no cell is in edit mode. One bit
        /// marks an active task, one marks that it has subtasks, exactly one of a pair reflects
        /// whether it is expanded, and another marks that the default context menu is enabled for
        /// the grid area. The key action mappings test these bits.
        /// </summary>
        protected internal override long GetCurrentState()
        {
            long retVal = base.GetCurrentState();

            UltraGridCell activeCell = this.ActiveCell;
            if ( null == activeCell || !activeCell.IsInEditMode )
            {
                Task activeTask = ganttView.ActiveTask;
                if ( null != activeTask )
                {
                    retVal |= 0x400000000L;

                    if (activeTask.HasTasks)
                        retVal |= 0x80000000L;

                    if (this.ganttView.GetTaskExpanded(activeTask))
                        retVal |= 0x100000000L;
                    else
                        retVal |= 0x200000000L;
                }
                
                if ((this.ganttView.AutoDisplayDefaultContextMenu & AutoDisplayDefaultContextMenu.GridArea) == AutoDisplayDefaultContextMenu.GridArea)
                    retVal |= 0x800000000L;
            }

            return retVal;
        }

        #region CreateKeyActionMappings

        internal override GridKeyActionMappings CreateKeyActionMappings()
        {
            // Replaces the grid's key mappings with the gantt view's set, which can include
            // GanttViewGridAction codes handled in PerformKeyAction.
            return new GanttViewGridKeyActionMappings();
        }

        #endregion // CreateKeyActionMappings

        #region PerformKeyAction

        protected internal override bool PerformKeyAction(Enum actionCode, bool shiftKeyDown, bool ctlKeyDown)
        {
            Task activeTask = this.ganttView.ActiveTask;

            // Process our UltraGanttView actions.
            //
            if (actionCode is GanttViewGridAction)
            {
                // Gantt view actions never reach the base. Expand and collapse return whether the
                // task's expansion afterwards matches the request, and fail when there is no
                // active task.
                switch ((GanttViewGridAction)actionCode)
                {
                    case GanttViewGridAction.ExpandTask:
                    case GanttViewGridAction.CollapseTask:
                        if (activeTask == null)
                            return false;

                        bool isExpanding = (GanttViewGridAction)actionCode == GanttViewGridAction.ExpandTask;

                        activeTask.Expanded = isExpanding;
                        return isExpanding == this.ganttView.GetTaskExpanded(activeTask);

                    case GanttViewGridAction.ShowDefaultContextMenu:

                        if (activeTask == null)
                            return false;

                        UIElement elem = this.ganttView.UIElement;

                        UltraGridRow row = this.ActiveRow;
                        if (row != null && elem != null)
                        {
                            RowUIElement rowElem = elem.GetDescendant(typeof(RowUIElement), row) as RowUIElement;
                            if (rowElem != null)
                            {
                                // The context menu opens at the bottom-left corner of the active
                                // row's element, moved right to the gantt view element's left edge
                                // if needed. The action then returns false.
                                Rectangle rect = rowElem.Rect;
                                Point point = new Point(rect.Left, rect.Bottom);

                                if (point.X < elem.Rect.Left)
                                    point.X = elem.Rect.Left;

                                this.ganttView.ShowDefaultContextMenuHelper(activeTask, ContextMenuArea.Grid, point, UIAction.KeyboardAction);
                            }
                        }

                        break;
                }

                return false;
            }
            
            // Process grid actions that can't be handled by base implementation because
            // they are dependent on our structure.
            //
            if (actionCode is UltraGridAction)
            {
                UltraGridBand band = this.DisplayLayout.BandZero;
                bool useRowLayout = band?.UseRowLayoutResolved ?? false;

                switch ((UltraGridAction)actionCode)
                {
                    // Tab and Shift+Tab move to the same column in the nearest visible row below
                    // or above, instead of to the next cell. For example, from row 3 with row 4
                    // hidden, Tab scans row 4, skips it, and activates the cell in row 5.
                    case UltraGridAction.PrevCellByTab:
                    case UltraGridAction.NextCellByTab:
                        {
                            UltraGridCell actCell = this.ActiveCell;
                            if (actCell != null && activeTask != null)
                            {
                                var prev = (UltraGridAction)actionCode == UltraGridAction.PrevCellByTab;

                                // Get the cell in the same column of the nearest visible row.
                                UltraGridRow row = actCell.Row;
                                int index = row.Index;

                                var allRows = this.Rows;
                                int count = allRows.Count;

                                int start = prev ? index - 1 : index + 1;
                                int step = prev ? -1 : 1;

                                UltraGridRow newRow = null;

                                for (int i = start; prev ? i >= 0 : i < count; i += step)
                                {
                                    var r = allRows[i];

                                    if (!r.HiddenResolved)
                                    {
                                        newRow = r;
                                        break;
                                    }
                                }

                                // At the first or last visible row, nothing moves and the key
                                // counts as handled.
                                if (newRow == null)
                                    return true;


                                UltraGridCell newCell = newRow?.Cells[actCell.Column];
                                // The result is the inverse of the cell's Activate call. Without
                                // an active cell or task, the action falls through to the base.
                                if (newCell != null)
                                    return !newCell.Activate();
                            }
                        }
                        break;
                }
            }

            // Process default base actions.
            //
            return base.PerformKeyAction(actionCode, shiftKeyDown, ctlKeyDown);
        }
        #endregion // PerformKeyAction

        internal void OnCalendarLookChanged(UltraCalendarLook newLook)
        {
            // The calendar combo only gets the new look if it has been created and neither control
            // is disposed. The scrollbar look is copied only from a non-null look.
            if (!ganttView.IsDisposedOrDisposing && !this.IsDisposed && null != this.calendarComboEditorProvider)
            {
                this.calendarComboEditorProvider.CalendarLook = newLook;
            }

            if (null != newLook)
                this.DisplayLayout.ScrollBarLook = newLook.ScrollBarLook;
        }

        #region OnPreMouseDown

        /// <summary>
        /// Returns false until the real grid element exists. A true result from it means the
        /// mouse-down has already been handled.
        /// </summary>
        internal bool OnPreMouseDown(ref MouseMessageInfo msgInfo)
        {
            // SSP 9/4/07 BR25961
            // Moved the code from the UltraGridUIElement's MouseDown that returns 
            // true so the base doesn't get to process the message.
            // 
            return null != this.realGridUIElement && this.realGridUIElement.OnPreMouseDownInternal(ref msgInfo, this.ganttView.UIElement);
        }

        #endregion // OnPreMouseDown

        #region VerifyRowBorderStyle

        // SSP 9/4/07 BR25314
        // The ultra grid's row element when single border merged mode is on, requires that
        // the scroll region use the proper border style. We are passing in an invalid border
        // styles resulting from the offsetting of the grid area and causing the row to
        // look all wrong.
        // 
        internal override void VerifyRowBorderStyle(ref UIElementBorderStyle borderStyle)
        {
            // Any border style that the layout cannot merge with adjacent borders is replaced with
            // Solid.
            if ( ! this.DisplayLayout.CanMergeAdjacentBorders(borderStyle) )
                borderStyle = UIElementBorderStyle.Solid;
        }

        #endregion // VerifyRowBorderStyle

        #region VerifyFirstRow

        // SSP 9/10/07 BR30047
        // Added VerifyFirstRow to verify the first row before drawing.
        // 
        internal void VerifyFirstRow()
        {
            // Passes the active scroll region's first row to the gantt view's scroll manager to
            // check, and does nothing when the region or its first row is missing.
            RowScrollRegion rsr = this.ActiveRowScrollRegion;
            UltraGridRow firstRow = rsr != null ? rsr.FirstRow : null;
            if ( firstRow != null )
                this.ganttView.ScrollManager.VerifyFirstRow(firstRow);
        }

        #endregion // VerifyFirstRow

        #endregion //PRIVATE CODE

        #region UI Element Editors

        internal EditorWithCombo ConstraintEditor
        {
            get
            {
                // Created on first access and reused afterwards.
                if (this.constraintEditor == null)
                {
                    this.constraintEditor = new EditorWithCombo();
                }

                return this.constraintEditor;
            }
        }

        internal ExpandableEditorWithText ExpandableEditorWithText
        {
            get
            {
                if (this.expandableEditorWithText == null)
                {
                    // Created once with an owner that supplies expansion and indentation info per
                    // row. The expand and indent handlers are attached only at creation, so they
                    // are never attached twice.
                    this.expandableEditorWithText = new ExpandableEditorWithText(new ExpandableEditorWithTextDefaultOwner(this.ganttView));
                    this.expandableEditorWithText.ExpandedStateChanging += new ExpandableEditorWithText.ExpandedStateChangingHandler(this.expandableEditorWithText_ExpandedStateChanging);
                    this.expandableEditorWithText.IndentationLevelChanging += new ExpandableEditorWithText.IndentationLevelChangingHandler(this.expandableEditorWithText_IndentationLevelChanging);
                }

                return this.expandableEditorWithText;
            }
        }

        internal TimeSpanEditor TimeSpanEditor
        {
            get
            {
                if (this.timeSpanEditor == null)
                {
                    // Created once. Its owner supplies the days-per-week setting used to format
                    // durations.
                    this.timeSpanEditor = new TimeSpanEditor(new TimeSpanEditorDefaultOwner(this.ganttView));	
                }
                return this.timeSpanEditor;
            }
        }

        UltraCalendarCombo calendarComboEditorProvider;
        CalendarComboEditor calendarComboEditor;

        internal CalendarComboEditor CalendarComboEditor
        {
            get
            {
                // The calendar combo control and its editor are created together on first access.
                // The provider gets the null-date label, the current calendar look and a zoom
                // level synced with this grid.
                if (calendarComboEditorProvider == null)
                {
                    calendarComboEditorProvider = new UltraCalendarCombo( true );
                    calendarComboEditorProvider.NullDateLabel = SR.GetString("DateTimeColumn_NullText");
                    calendarComboEditorProvider.CalendarLook = ganttView.CalendarLook;

                    // JM 6/18/09 TFS18178 - Need to sync the calendar look info with the combo's zoom level.
                    ZoomManager.SyncZoomLevels(calendarComboEditorProvider, this);

                    this.calendarComboEditor = calendarComboEditorProvider.Editor as CalendarComboEditor;
                    // Set so that choosing a date keeps the existing time of day.
                    calendarComboEditor.PreserveTimePortion = true;
                }

                return this.calendarComboEditor;
            }
        }

        private void expandableEditorWithText_ExpandedStateChanging(object sender, ExpandableEditorWithText.ExpandedStateChangingEventArgs e)
        {
            // An open edit must end first. The row is then found from the clicked element's
            // context, its proxy changes expansion, and a mouse-click notification for expand or
            // collapse is fired.
            if (!this.ExitEditMode())
                return;
            
            UIElement ownerUIElement = e.Element.OwnerContext as UIElement;

            if (ownerUIElement != null)
            {
                UltraGridRow row = ownerUIElement.GetContext(typeof(UltraGridRow)) as UltraGridRow;

                if (row != null)
                {
                    // The cast assumes the row's list object is a TaskProxy.
                    TaskProxy proxy = (TaskProxy)row.ListObject;
                    proxy.SetExpanded(e.NewExpandedState);

                    GanttViewUINotification notify = e.NewExpandedState ? GanttViewUINotification.TaskExpanded : GanttViewUINotification.TaskCollapsed;

                    this.ganttView.UIActionNotifier.FireEvent(notify, new TaskEventArgs(UIAction.MouseClick, proxy.Task));
                }
            }
        }

        private void expandableEditorWithText_IndentationLevelChanging(object sender, ExpandableEditorWithText.IndentationLevelChangingEventArgs e)
        {
            // Same edit-mode gate as expansion. A positive delta indents and any other delta
            // outdents, followed by a mouse-drag notification.
            if (!this.ExitEditMode())
                return;
            
            TaskProxy proxy = GanttViewUtilities.ToTaskProxy(e.Element);
            if (proxy != null)
            {
                bool isIndenting = e.Delta > 0;
                if (isIndenting)
                    proxy.Indent();
                else
                    proxy.Outdent();
				
                GanttViewUINotification notify = isIndenting ? GanttViewUINotification.TaskIndented : GanttViewUINotification.TaskOutdented;

                this.ganttView.UIActionNotifier.FireEvent(notify, new TaskEventArgs(UIAction.MouseDrag, proxy.Task));
            }
        }

        #endregion //UI Element Editors

        #region ganttView_PropertyChanged
        private void ganttView_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Both flat mode and OS theme changes re-read UseFlatMode from the gantt view; other
            // property changes are ignored.
            if (e.ChangeInfo.PropId is UltraControlPropIds)
            {
                switch ((UltraControlPropIds)e.ChangeInfo.PropId)
                {
                    case UltraControlPropIds.UseFlatMode:
                    case UltraControlPropIds.UseOsThemes:
                        base.UseFlatMode = this.ganttView.UseFlatMode;
                        break;
                }
            }
        }
        #endregion //ganttView_PropertyChanged

        #region ChildControlsInterestedInZoomChange

        internal List<IUltraControlElement> ChildControlsInterestedInZoomChange
        {
            get
            {
                // A new list is built on each call. It holds the calendar combo only after that
                // combo has been created, and is empty before then.
                List<IUltraControlElement> list = new List<IUltraControlElement>();

                if (this.calendarComboEditorProvider != null)
                    list.Add(this.calendarComboEditorProvider);

                return list;
            }
        }

        #endregion //ChildControlsInterestedInZoomChange

        /// <summary>
        /// Editor owner that answers the expandable text editor's requests for expansion and
        /// indentation info using the task behind the row.
        /// </summary>
        private class ExpandableEditorWithTextDefaultOwner : DefaultEditorOwner
        {
            UltraGanttView ganttView;

            internal ExpandableEditorWithTextDefaultOwner(UltraGanttView ganttView)
            {
                this.ganttView = ganttView;
            }

            public override bool GetExtendedInfo(object ownerContext, ref object info)
            {
                ExpandableEditorWithText.ExpansionInfo expansionInfo = info as ExpandableEditorWithText.ExpansionInfo;
                // The info object is checked for the expansion kind first and the indentation kind
                // only if that fails. Any other info, or a row without a task proxy, goes to the
                // base.
                ExpandableEditorWithText.IndentationInfo indentationInfo = (expansionInfo == null) ? info as ExpandableEditorWithText.IndentationInfo : null;

                if (expansionInfo != null || indentationInfo != null)
                {
                    UltraGridRow row = GetGridRowFromOwnerContext(ref ownerContext);
                    TaskProxy proxy = row != null ? row.ListObject as TaskProxy : null;
                    Task task = proxy != null ? proxy.Task : null;
                    if (proxy != null)
                    {
                        if (expansionInfo != null)
                        {
                            // Expansion info is made from the task's level, whether it has child
                            // tasks, and the proxy's expanded state.
                            int taskLevel = proxy.Task.Level;
                            bool hasChildTasks = proxy.Task.Tasks.Count > 0;
                            bool isExpanded = proxy.GetExpanded();

                            expansionInfo.Initialize(taskLevel, hasChildTasks, isExpanded);
                            return true;
                        }
                        else if (indentationInfo != null)
                        {
                            bool canIndent = false;
                            bool canOutdent = false;

                            // Both flags stay false unless there are no grid settings or they
                            // allow changing indentation. In that case the task's helper computes
                            // them, and its other two outputs are thrown away.
                            if ( ! this.ganttView.ShouldSerializeGridSettings() || this.ganttView.GridSettings.AllowChangeIndentation )
                            {
                                int dummy = -1;
                                UltraCalendarInfo dummy1 = null;
                                proxy.Task.CanIndentOutdentHelper(ref canIndent, ref canOutdent, ref dummy, ref dummy1);
                            }

                            indentationInfo.CanIndent = canIndent;
                            indentationInfo.CanOutdent = canOutdent;

                            return true;
                        }
                    }
                }
                
                return base.GetExtendedInfo(ownerContext, ref info);
            }
			
            /// <summary>
            /// Unwraps a tooltip owner context to the context inside it before looking up the row.
            /// Because the context is passed by ref, the caller also sees the unwrapped value.
            /// </summary>
            internal static UltraGridRow GetGridRowFromOwnerContext(ref object ownerContext)
            {
                if (ownerContext is Infragistics.Win.UltraWinGrid.ToolTipOwnerContext)
                    ownerContext = ((Infragistics.Win.UltraWinGrid.ToolTipOwnerContext)ownerContext).ownerContext;

                return GanttViewUtilities.GridRowFromOwnerContext(ownerContext);
            }
        }

        /// <summary>
        /// Editor owner that gives the duration editor its days-per-week setting from the calendar
        /// info.
        /// </summary>
        internal class TimeSpanEditorDefaultOwner : DefaultEditorOwner
        {
            UltraGanttView ganttView;

            internal TimeSpanEditorDefaultOwner(UltraGanttView ganttView)
            {
                this.ganttView = ganttView;
            }

            public override bool GetExtendedInfo(object ownerContext, ref object info)
            {
                TimeSpanFormatInfo formatInfo = info as TimeSpanFormatInfo;

                if (formatInfo != null)
                {
					// SSP 10/22/07 BR27169
					// When we were setting the days in a week to 1 in OnBeforeExitEditMode, it was causing
					// the active cell editor to return sizes that were smaller then the editor. This was 
					// causing the editor to shift to the right when typing text in it and also the editor
					// was changing its height. The root cause is here. The embeddable editor requires us
					// to return the resolved data here.
					// 
                    UltraCalendarInfo calendarInfo = ganttView.CalendarInfo;
                    // When task days are converted to working hours, the calendar's working days
                    // per week are cast directly to the days-per-week enum; otherwise a week is
                    // seven days. Other format info passes to the base unchanged.
                    if (calendarInfo.TaskWorkingHourMode == TaskWorkingHourMode.ConvertTaskDaysToWorkingHours)
                        formatInfo.DaysPerWeek = (TimeSpanDaysPerWeek)calendarInfo.WorkDaysPerWeek;
                    else
                        formatInfo.DaysPerWeek = TimeSpanDaysPerWeek.Seven;

                    if (info == null)
                        info = formatInfo;

                    return true;
                }

                return base.GetExtendedInfo(ownerContext, ref info);
            }

            /// <summary>
            /// Returns null for a null owner. Otherwise it takes a clone of the given format info,
            /// or a new instance when there is none, lets the owner fill it with a null context,
            /// and returns the result.
            /// </summary>
            internal static TimeSpanFormatInfo GetResolvedTimeSpanFormatInfo(EmbeddableEditorOwnerBase owner, TimeSpanFormatInfo formatInfo)
            {
                if (owner == null)
                    return null;

                object temp = formatInfo != null ? formatInfo.Clone() : new TimeSpanFormatInfo();
                owner.GetExtendedInfo(null, ref temp);

                return temp as TimeSpanFormatInfo;
            }
        }
    }
}
