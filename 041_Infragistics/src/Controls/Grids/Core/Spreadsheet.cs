namespace Infragistics.Controls.Grids.Core
{
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.ComponentModel;
    using System.Diagnostics.CodeAnalysis;
    using System.Drawing;
    using System.Linq;
    using Infragistics.Collections;
    using Infragistics.Controls.Core;
    using Infragistics.Documents.Excel;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// Represents an interactive spreadsheet surface that supports both editing and users interactions.
    /// </summary>
    [Widget("XamSpreadsheet")]
    [WFWidget("UltraSpreadsheet", IsLicensed = true)]
    [WidgetDependencyProperty]
    [WFWidgetEventManager("UltraSpreadsheet", copyAsyncOnlyEvents: true, hasParameterlessConstructor: true, multipleHandlersPerEventInWidget: true)]
    [WfWidgetPropertyChangeId("Infragistics.Win.UltraWinSpreadsheet.PropertyIds", "Infragistics.Win.UltraWinSpreadsheet.InternalPropertyIds")]
    [WfWidgetDescription(isObsolete: true)]
    [JSWidget("Spreadsheet")]
    [JSMainWidget("Spreadsheet")]
    [JSWidgetModule("Spreadsheet")]
    [JsonAPIIgnore]
    [XamWrapper]
    internal partial class Spreadsheet : PropertyChangeNotifierExtended, IWidgetInternalObject
    {
        internal Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet ExternalObject;
        internal virtual Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet CreateExternalObject()
        {
            return new Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet(this);
        }
        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                return this.ExternalObject ?? this.CreateExternalObject();
            }
        }

        // The view in the actual UI.
        private ISpreadsheetView _view;

        // The view being used or the null view if there is no actual view.
        private ISpreadsheetView _viewResolved;

        // The UI class that represents the selected worksheet.
        private SpreadsheetPaneManager _sheetManager;

        // Used for pixel unit conversion in various UI-related calculations.
        private PixelConverter _pixelConverter;

        // Implementation of IWorkbookOwner for the spreadsheet.
        private WorkbookOwner _workbookOwner;

        // Object to register with the workbook.
        private IWorkbookOwner _ownerToRegister;

        // Map of commands for binding to the UI.
        private CommandMap _commands;

        // Collection of panes, each representing a block of worksheet cells, tabs, etc.
        private ReadOnlyNotifyCollection<SpreadsheetPane> _panes;

        // Listener attached to certain subobjects to invalidate state as necessary when
        // their properties are changed.
        private IPropertyChangeListener _listener;

        // Helper type for managing cell editing, including tab content editing.
        private SpreadsheetCellEditManager _cellEditManager;

        // Helper type for managing tab renaming.
        private SpreadsheetTabEditManager _tabEditManager;

        // Event handler for the UndoManager's IPropertyChangeNotifier.PropertyChanged event.
        private WeakPropertyChangedHandler<Spreadsheet> _undoManagerHandler;

        // Manager for tabs so we can manage general tab arrangement and events independent
        // of tabs owned by worksheets and statically configured by developers.
        private SpreadsheetTabManager _tabManager;

        /// <summary>
        /// A format representing the cell formatting of the active cell.
        /// </summary>
        private SelectionWorksheetCellFormat _activeSelectionCellFormat;

        /// <summary>
        /// Backing field for the <c>ActiveSelectionCellRangeFormat</c> property.
        /// </summary>
        private SpreadsheetCellRangeFormat _activeSelectionCellRangeFormat;

        /// <summary>
        /// The value to display as text in the name box when the selection has changed.
        /// </summary>
        private string _nameBoxValue;

        /// <summary>
        /// An object that represents a cell reference to a cell or range, either defined
        /// in the current worksheet or globally defined. The item/value defines the range,
        /// while the key defines the name.
        /// </summary>
        private List<SimpleNamedReference> _sortedSimpleNamedReferences;

        /// <summary>
        /// The backing field for the <see cref="NameBoxItems"/> collection.
        /// </summary>
        private NameBoxList _namedReferenceList;

        /// <summary>
        /// The number of suspend counts we have for synchronizing objects. When we need to
        /// assign properties without reacting to the property changes, we can use this.
        /// </summary>
        private int _suspendSynchronizationCount;

        /// <summary>
        /// A snapshot of the current selection used to monitor that selection changes only
        /// happen when the selection is actually modified, not when the objects are simply
        /// re-assigned.
        /// </summary>
        private SelectionSnapshot _previousNameboxSnapshot;

        /// <summary>
        /// The mouse operation currently engaging mouse capture.
        /// </summary>
        private SpreadsheetMouseOperation _mouseOperationWithCapture;

        /// <summary>
        /// A scheduled operation to update the UI with a synchronized active cell value so
        /// the async operation doesn't stall for an extended period of time. This is
        /// necessary to ensure the name box and formula bar do not lag too far behind the
        /// UI under heavy load.
        /// </summary>
        private Tuple<TimedOperation, SpreadsheetCell> _asyncPendingActiveCellValueChange;
       
        /// <summary>
        /// The number of milliseconds to wait after detecting a change to the current
        /// selection to update the UI with the current active cell value.
        /// </summary>
        private const int AsyncPendingActiveCellValueChangeDelay = 250;

        /// <summary>
        /// A collection of external events to raise after an internal state change such as
        /// <c>VerifyState()</c> runs. This is necessary because not all state changes can
        /// safely raise events to external code that may not be prepared to handle situations
        /// like the spreadsheet component being in an inconsistent state.
        /// </summary>
        private Dictionary<string, object> _deferredEvents;

        /// <summary>
        /// Storage to preserve the state of the formatting dialog (which tab is active) so
        /// the subsequent invocation of the formatting dialog will pick up where it left off
        /// like the behavior in Excel.
        /// </summary>
        private object _formatCellsDialogState;

        /// <summary>
        /// A deferred operation used to run <c>VerifyState()</c> at a later time.
        /// </summary>
        private DeferredOperation _deferredValidationOperation;

        /// <summary>
        /// The default number of decimal digits in the automatic "fixed point decimal" feature
        /// that when active, appends a fixed number of decimal digits after all new numbers
        /// entered in cells. The count is configured by the <c>FixedDecimalPlaceCount</c> property.
        /// </summary>
        private const int DefaultFixedDecimalPlaceCount = 2;

        /// <summary>
        /// Backing field for the boolean property <c>AllowAddWorksheet</c>.
        /// </summary>
        private bool _allowAddWorksheet = true;

        /// <summary>
        /// Backing field for the boolean property <c>AllowDeleteWorksheet</c>.
        /// </summary>
        private bool _allowDeleteWorksheet = true;

        /// <summary>
        /// Backing field for the active cell.
        /// </summary>
        private SpreadsheetCell _activeCell;

        /// <summary>
        /// Backing field for the active cell, as a one-cell <c>SpreadsheetCellRange</c>.
        /// </summary>
        private SpreadsheetCellRange _activeCellAsRange;

        /// <summary>
        /// Backing field for the active pane, which is the most relevant pane to the selection shown in the UI.
        /// </summary>
        private SpreadsheetPane _activePane;

        /// <summary>
        /// Backing field for the active selection object.
        /// </summary>
        private SpreadsheetSelection _activeSelection;

        /// <summary>
        /// Backing field for the active table object.
        /// </summary>
        private WorksheetTable _activeTable;

        /// <summary>
        /// Backing field for the active worksheet, or null if there is none.
        /// </summary>
        private Worksheet _activeWorksheet;

        /// <summary>
        /// Backing field for the current mode of editing as it applies to the selected cell.
        /// </summary>
        private SpreadsheetCellEditMode _cellEditMode;

        /// <summary>
        /// Backing field for the chart adapter object.
        /// </summary>
        private SpreadsheetChartAdapterBase _chartAdapter;

        /// <summary>
        /// Backing field for the direction to move the active cell when the ENTER key is
        /// pressed.
        /// </summary>
        private SpreadsheetEnterKeyNavigationDirection _enterKeyNavigationDirection;

        /// <summary>
        /// Backing field for the property <c>FixedDecimalPlaceCount</c>.
        /// </summary>
        private int _fixedDecimalPlaceCount = DefaultFixedDecimalPlaceCount;

        /// <summary>
        /// Backing field for the property <c>IsFixedDecimalEnabled</c>
        /// </summary>
        private bool _isFixedDecimalEnabled;

        /// <summary>
        /// Backing field for the boolean Infragistics.Controls.Grids.Core.Spreadsheet.AreGridlinesVisible property.
        /// </summary>
        private bool _areGridlinesVisible = true;

        /// <summary>
        /// Backing field for the boolean property <c>AreHeadersVisible</c>.
        /// </summary>
        private bool _areHeadersVisible = true;

        /// <summary>
        /// Backing field for the boolean property <c>IsEnterKeyNavigationEnabled</c>.
        /// </summary>
        private bool _isEnterKeyNavigationEnabled = true;

        /// <summary>
        /// Backing field for the boolean property <c>IsFormulaBarVisible</c>.
        /// </summary>
        private bool _isFormulaBarVisible = true;

        /// <summary>
        /// Internal state flags, including the backing value for the property <c>IsInEditMode</c>.
        /// </summary>
        private Spreadsheet.InternalFlags _flags;

        /// <summary>
        /// Backing field for the property <c>IsInEndMode</c>.
        /// </summary>
        private bool _isInEndMode;

        /// <summary>
        /// Backing field for the property <c>IsRenamingWorksheet</c>
        /// </summary>
        private bool _isRenamingWorksheet;

        /// <summary>
        /// Backing field for the property <c>IsUndoEnabled</c>
        /// </summary>
        private bool _isUndoEnabled = true;

        /// <summary>
        /// Backing field for the property <c>NameBoxWidth</c>
        /// </summary>
        internal const double NameBoxWidthDefault = 102.0;
        private double _nameBoxWidth = NameBoxWidthDefault;

        /// <summary>
        /// Backing field for the property <c>SelectionMode</c>.
        /// </summary>
        private SpreadsheetCellSelectionMode _selectionMode;

        /// <summary>
        /// Backing field for the selected worksheet collection.
        /// </summary>
        private Worksheet[] _selectedWorksheets;

        /// <summary>
        /// Backing field for the <c>UndoManager</c> property.
        /// </summary>
        private Infragistics.Undo.UndoManager _undoManager;

        /// <summary>
        /// Backing field for the cached undo manager object ONLY used when its property
        /// changed notification is attached. This is necessary because we have no better
        /// way to access the old value.
        /// </summary>
        private Infragistics.Undo.UndoManager _cachedUndoManager;

        /// <summary>
        /// Backing field for the validation input message position.
        /// </summary>
        private PointF? _validationInputMessagePosition;

        /// <summary>
        /// Backing field for the <c>Workbook</c> property.
        /// </summary>
        private Workbook _workbook;

        /// <summary>
        /// Backing field for the <c>ZoomLevel</c> property.
        /// </summary>
        private int _zoomLevel = 100;

        /// <summary>
        /// The resource provider that manages localization of UI strings.
        /// </summary>
        private ISpreadsheetResourceProvider _resourceProvider;

        /// <summary>
        /// The manager to handle UI data management and mapping.
        /// </summary>
        private ISpreadsheetVisualDataManager _visualDataManager;

        /// <summary>
        /// If true, the next time the clipboard is accessed, it may fail.
        /// </summary>
        private bool _accessClipboardFailed;

        internal ISpreadsheetView View { get; set; }

        public Spreadsheet()
        {
            // Starts with a null view so members that call the resolved view can run before any
            // real view is attached.
            this.ViewResolved = new NullView(this);
            _listener = new PropertyChangeListener<Spreadsheet>(this, new Action<Spreadsheet, object, string, object>(Spreadsheet.OnPrivateSubObjectPropertyChanged), false);
            // VerifyState can be scheduled through this deferred operation instead of running at
            // once.
            _deferredValidationOperation = new DeferredOperation(new Action(this.VerifyState));
            _commands = SpreadsheetCommandBuilder.CreateCommandMap();
            _panes = new ReadOnlyNotifyCollection<SpreadsheetPane>(new SpreadsheetPane[0]);
            _pixelConverter = new PixelConverter();
            _workbookOwner = new WorkbookOwner(this);
            // The workbook is registered with a weak wrapper around the owner, so the workbook's
            // list of owners does not by itself keep this spreadsheet alive.
            _ownerToRegister = new WeakWorkbookOwner(_workbookOwner);
            _namedReferenceList = new NameBoxList(this);
            _activeSelectionCellFormat = new SelectionWorksheetCellFormat(this);
            _activeSelectionCellRangeFormat = new SpreadsheetCellRangeFormat(_activeSelectionCellFormat);
            PropertyChangeListenerList.ManageListenerHelper(ref _tabManager, new SpreadsheetTabManager(this), _listener, false);
            // The undo manager has to be assigned before the first workbook, because
            // OnWorkbookChanged clears undo history through the cached manager.
            this.UndoManager = new Infragistics.Undo.UndoManager();
            this.SetFlag(InternalFlags.IsUndoEnabled, true);
            // UseNewWorkbook runs last because it goes through the Workbook setter, which
            // registers the owner and touches the tab manager, listener and undo manager created
            // above.
            this.UseNewWorkbook();
        }

        [WFWidgetDesignTimeHidden]
        [JSSuppressWidgetMember]
        public SpreadsheetCell ActiveCell
        {
            get
            {
                return _activeCell;
            }
            set
            {
                if (value != _activeCell)
                {
                    // The selection is read before the active cell changes, because
                    // selection.SetActiveCell below may report back and must see the new value
                    // already stored.
                    SpreadsheetSelection selection = this.ActiveSelection;
                    SpreadsheetCell oldValue = _activeCell;
                    _activeCell = value;
                    this.DirtyActiveSelectionCellFormat();
                    // Any edit in progress is forced to end when the active cell moves to another
                    // cell.
                    this.ForceExitEditMode(true);
                    if (selection != null)
                    {
                        selection.SetActiveCell(value, null);
                    }
                    this.VerifyState();
                    this.OnPropertyChanged("ActiveCell");
                    this.OnPropertyChanged("ActiveCellAddress");
                    // The external ActiveCellChanged event is queued, not raised here, so handlers
                    // do not run while the state is only partly updated; the old cell goes with
                    // it.
                    this.AddDeferredEvent("ActiveCellChanged", oldValue);
                }
            }
        }

        [SuppressWidgetMember]
        public string ActiveCellAddress
        {
            get
            {
                // The active cell defaults to the default struct value, so this getter gives that
                // value's text when no cell is active.
                return _activeCell.ToString();
            }
            set
            {
                // The address is parsed into a new cell and assigned through ActiveCell, so the
                // usual change handling and events run.
                this.ActiveCell = new SpreadsheetCell(value);
            }
        }

        internal SpreadsheetCellRange ActiveCellAsRange
        {
            get
            {
                return _activeCellAsRange;
            }
            private set
            {
                if (value != _activeCellAsRange)
                {
                    _activeCellAsRange = value;
                    // The name box, formula bar and active cell value all depend on the active
                    // range, so each is marked for checking before VerifyState runs.
                    this.QueueInvalidation(InternalFlags.NeedsNameBoxValueVerification | InternalFlags.NeedsFormulaBarValueVerification | InternalFlags.ActiveCellValue);
                    this.VerifyState();
                    this.OnPropertyChanged("ActiveCellAsRange");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public SpreadsheetPane ActivePane
        {
            get
            {
                return _activePane;
            }
            private set
            {
                if (value != _activePane)
                {
                    SpreadsheetPane oldValue = _activePane;
                    _activePane = value;
                    // The active selection always follows the pane; a null pane clears the
                    // selection, which in turn resets the active cell and range.
                    this.ActiveSelection = value != null ? value.Selection : null;
                    this.ForceExitEditMode(true);
                    this.VerifyState();
                    this.OnPropertyChanged("ActivePane");
                    this.AddDeferredEvent("ActivePaneChanged", oldValue);
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public SpreadsheetSelection ActiveSelection
        {
            get
            {
                return _activeSelection;
            }
            private set
            {
                if (value != _activeSelection)
                {
                    SpreadsheetSelection oldValue = _activeSelection;
                    _activeSelection = value;
                    if (oldValue != null)
                    {
                        // The old selection goes back to Normal mode so a mode such as extend or
                        // add does not stay on a pane that is no longer active.
                        oldValue.CellSelectionMode = SpreadsheetCellSelectionMode.Normal;
                    }
                    this.DirtyActiveSelectionCellFormat();
                    this.QueueInvalidation(InternalFlags.NeedsNameBoxValueVerification);
                    // A local copy is passed by ref because the helper moves the listener from the
                    // old selection to the new one and writes back to the variable; the field
                    // itself is already set.
                    SpreadsheetSelection listenedSelection = oldValue;
                    PropertyChangeListenerList.ManageListenerHelperObj(ref listenedSelection, value, _listener, false);
                    // The active cell and range are copied from the new selection, or reset to
                    // defaults when there is no selection.
                    this.ActiveCell = value == null ? default(SpreadsheetCell) : value.ActiveCell;
                    this.ActiveCellAsRange = value == null ? default(SpreadsheetCellRange) : value.ActiveCellAsRange;
                    if (value != null)
                    {
                        // The new selection takes on the spreadsheet's selection mode, so the mode
                        // stays set when the active pane changes.
                        value.CellSelectionMode = this.SelectionMode;
                    }
                    this.VerifyState();
                    this.OnPropertyChanged("ActiveSelection");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public SpreadsheetCellRangeFormat ActiveSelectionCellRangeFormat
        {
            get
            {
                return _activeSelectionCellRangeFormat;
            }
        }

        public WorksheetTable ActiveTable
        {
            get
            {
                return _activeTable;
            }
            private set
            {
                if (value != _activeTable)
                {
                    WorksheetTable oldValue = _activeTable;
                    _activeTable = value;
                    this.OnPropertyChanged("ActiveTable");
                    this.AddDeferredEvent("ActiveTableChanged", oldValue);
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public Worksheet ActiveWorksheet
        {
            get
            {
                return _activeWorksheet;
            }
            set
            {
                if (value != _activeWorksheet)
                {
                    Worksheet oldValue = _activeWorksheet;
                    _activeWorksheet = value;
                    // The cached sorted named references depend on the worksheet, because
                    // worksheet-scoped names change, so the cache is dropped and rebuilt when
                    // needed.
                    _sortedSimpleNamedReferences = null;
                    this.QueueInvalidation(InternalFlags.NeedsNameBoxValueVerification | InternalFlags.NeedsFormulaBarValueVerification | InternalFlags.ActiveCellValue);
                    if (value != null && value.Workbook != null)
                    {
                        // The workbook's selected sheet is kept in step with the active worksheet;
                        // a sheet with no workbook is skipped.
                        value.Workbook.WindowOptions.SetSelectedSheet(value, false);
                    }
                    this.VerifyState();
                    this.OnPropertyChanged("ActiveWorksheet");
                    this.AddDeferredEvent("ActiveWorksheetChanged", oldValue);
                }
            }
        }

        [WidgetDefaultBoolean(true)]
        public bool AllowAddWorksheet
        {
            get
            {
                return _allowAddWorksheet;
            }
            set
            {
                if (value != _allowAddWorksheet)
                {
                    _allowAddWorksheet = value;
                    // Whether commands can run depends on this flag, so command availability is
                    // queued for a change notice.
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    this.OnPropertyChanged("AllowAddWorksheet");
                }
            }
        }

        [WidgetDefaultBoolean(true)]
        public bool AllowDeleteWorksheet
        {
            get
            {
                return _allowDeleteWorksheet;
            }
            set
            {
                if (value != _allowDeleteWorksheet)
                {
                    _allowDeleteWorksheet = value;
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    this.OnPropertyChanged("AllowDeleteWorksheet");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public bool AreGridlinesVisible
        {
            get
            {
                return _areGridlinesVisible;
            }
            set
            {
                if (value != _areGridlinesVisible)
                {
                    _areGridlinesVisible = value;
                    // While the gridline setting is being loaded during initialization, only the
                    // field is stored; the sheet manager is not pushed to, so no feedback loop
                    // occurs.
                    if (!this.GetFlag(InternalFlags.IsInitializingShowGridlines))
                    {
                        this.VerifySheetManager();
                        if (_sheetManager != null)
                        {
                            _sheetManager.SetShowGridlines(this.AreGridlinesVisible);
                        }
                    }
                    this.OnPropertyChanged("AreGridlinesVisible");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public bool AreHeadersVisible
        {
            get
            {
                return _areHeadersVisible;
            }
            set
            {
                if (value != _areHeadersVisible)
                {
                    _areHeadersVisible = value;
                    // The same rule applies to header visibility: nothing is pushed to the sheet
                    // manager while it is being initialized.
                    if (!this.GetFlag(InternalFlags.IsInitializingShowHeaders))
                    {
                        this.VerifySheetManager();
                        if (_sheetManager != null)
                        {
                            _sheetManager.SetShowHeaders(this.AreHeadersVisible);
                        }
                    }
                    this.OnPropertyChanged("AreHeadersVisible");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public SpreadsheetCellEditMode CellEditMode
        {
            get
            {
                return _cellEditMode;
            }
            internal set
            {
                if (value != _cellEditMode)
                {
                    _cellEditMode = value;
                    // The cell edit manager is told about the mode change before listeners are
                    // notified. It must already exist whenever this setter runs.
                    _cellEditManager.OnCellEditModeChanged();
                    this.OnPropertyChanged("CellEditMode");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        [JSSuppressWidgetMember]
        public SpreadsheetChartAdapterBase ChartAdapter
        {
            get
            {
                return _chartAdapter;
            }
            set
            {
                if (value != _chartAdapter)
                {
                    _chartAdapter = value;
                    if (_sheetManager != null)
                    {
                        // A sheet manager created later has to pick up the adapter from this
                        // field, since the push here only reaches the current one.
                        _sheetManager.OwnerState.ChartAdapter = value;
                    }
                    this.OnPropertyChanged("ChartAdapter");
                }
            }
        }

        [WFWidgetCategory("Behavior")]
        public SpreadsheetEnterKeyNavigationDirection EnterKeyNavigationDirection
        {
            get
            {
                return _enterKeyNavigationDirection;
            }
            set
            {
                if (value != _enterKeyNavigationDirection)
                {
                    _enterKeyNavigationDirection = value;
                    this.OnPropertyChanged("EnterKeyNavigationDirection");
                }
            }
        }

        [WidgetDefaultNumber(2d)]
        [WFWidgetCategory("Behavior")]
        public int FixedDecimalPlaceCount
        {
            get
            {
                return _fixedDecimalPlaceCount;
            }
            set
            {
                if (value != _fixedDecimalPlaceCount)
                {
                    _fixedDecimalPlaceCount = value;
                    this.OnPropertyChanged("FixedDecimalPlaceCount");
                }
            }
        }

        [WFWidgetCategory("Behavior")]
        public bool IsEnterKeyNavigationEnabled
        {
            get
            {
                return _isEnterKeyNavigationEnabled;
            }
            set
            {
                if (value != _isEnterKeyNavigationEnabled)
                {
                    _isEnterKeyNavigationEnabled = value;
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    this.OnPropertyChanged("IsEnterKeyNavigationEnabled");
                }
            }
        }

        [WFWidgetCategory("Behavior")]
        public bool IsFixedDecimalEnabled
        {
            get
            {
                return _isFixedDecimalEnabled;
            }
            set
            {
                if (value != _isFixedDecimalEnabled)
                {
                    _isFixedDecimalEnabled = value;
                    this.OnPropertyChanged("IsFixedDecimalEnabled");
                }
            }
        }

        [WFSuppressWidgetMember]
        public bool IsFormulaBarVisible
        {
            get
            {
                return _isFormulaBarVisible;
            }
            set
            {
                if (value != _isFormulaBarVisible)
                {
                    _isFormulaBarVisible = value;
                    this.OnPropertyChanged("IsFormulaBarVisible");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public bool IsInEditMode
        {
            get
            {
                return this.GetFlag(InternalFlags.IsInEditMode);
            }
            internal set
            {
                if (value != this.IsInEditMode)
                {
                    this.SetFlag(InternalFlags.IsInEditMode, value);
                    // Commands depend on edit mode, so their availability is queued for recheck.
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    if (_sheetManager != null)
                    {
                        _sheetManager.OwnerState.IsInEditMode = value;
                    }
                    this.OnPropertyChanged("IsInEditMode");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public bool IsInEndMode
        {
            get
            {
                return _isInEndMode;
            }
            set
            {
                if (value != _isInEndMode)
                {
                    _isInEndMode = value;
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    this.OnPropertyChanged("IsInEndMode");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public bool IsRenamingWorksheet
        {
            get
            {
                return _isRenamingWorksheet;
            }
            private set
            {
                if (value != _isRenamingWorksheet)
                {
                    _isRenamingWorksheet = value;
                    this.OnPropertyChanged("IsRenamingWorksheet");
                }
            }
        }

        [WFWidgetCategory("Behavior")]
        public bool IsUndoEnabled
        {
            get
            {
                return _isUndoEnabled;
            }
            set
            {
                if (value != _isUndoEnabled)
                {
                    _isUndoEnabled = value;
                    // Switching undo on or off empties the current history, so no entries from
                    // before the switch can be undone or redone afterwards.
                    this.ClearUndoHistory(this.UndoManager);
                    this.SetFlag(InternalFlags.IsUndoEnabled, value);
                    this.OnPropertyChanged("IsUndoEnabled");
                }
            }
        }

        [WFSuppressWidgetMember]
        public double NameBoxWidth
        {
            get
            {
                return _nameBoxWidth;
            }
            set
            {
                if (value != _nameBoxWidth)
                {
                    _nameBoxWidth = value;
                    // The resolved view is used, so this works whether or not a real view is
                    // attached.
                    _viewResolved.OnNameBoxWidthChanged();
                    this.OnPropertyChanged("NameBoxWidth");
                }
            }
        }

        [SuppressWidgetMember]
        public ReadOnlyNotifyCollection<SpreadsheetPane> Panes
        {
            get
            {
                return _panes;
            }
        }

        [DontObfuscate]
        internal SpreadsheetPane[] GetPanesAsArray()
        {
            return this.Panes.ToArray();
        }

        [WFWidgetCategory("Behavior")]
        public SpreadsheetCellSelectionMode SelectionMode
        {
            get
            {
                return _selectionMode;
            }
            set
            {
                if (value != _selectionMode)
                {
                    _selectionMode = value;
                    SpreadsheetSelection selection = this.ActiveSelection;
                    if (selection != null)
                    {
                        selection.CellSelectionMode = value;
                    }
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    this.OnPropertyChanged("SelectionMode");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public Worksheet[] SelectedWorksheets
        {
            get
            {
                return _selectedWorksheets;
            }
            set
            {
                if (value != _selectedWorksheets)
                {
                    Worksheet[] oldValue = _selectedWorksheets;
                    // Commands are only rechecked when the count moves between one sheet and more
                    // than one, because only that difference changes what can run.
                    bool wasMultipleSelected = oldValue != null && oldValue.Length > 1;
                    bool isMultipleSelected = value != null && value.Length > 1;
                    if (isMultipleSelected != wasMultipleSelected)
                    {
                        this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    }
                    if (value != null && value.Length != 0)
                    {
                        // Null entries are rejected before any state changes, so a bad array
                        // leaves the selection as it was.
                        foreach (Worksheet worksheet in value)
                        {
                            if (worksheet == null)
                            {
                                throw new ArgumentException();
                            }
                        }
                        // All selected sheets must share one workbook. Each entry is compared with
                        // the one before it, so for three sheets two comparisons cover the whole
                        // array.
                        for (int i = 1; i < value.Length; i++)
                        {
                            if (value[i].Workbook != value[i - 1].Workbook)
                            {
                                throw new InvalidOperationException();
                            }
                        }
                        _selectedWorksheets = value;
                        Workbook workbook = value[0].Workbook;
                        foreach (Worksheet worksheet in workbook.Worksheets)
                        {
                            // A tab is marked selected exactly when its sheet is in the array;
                            // every other sheet in the workbook is unmarked.
                            worksheet.IsTabSelected = Array.IndexOf(value, worksheet) >= 0;
                        }
                        // If the workbook's selected sheet is missing or left out of the new set,
                        // the first entry becomes active. This is skipped while synchronization is
                        // suspended, so state can be loaded without side effects.
                        if (!this.IsSynchronizationSuspended &&
                            (workbook.WindowOptions.SelectedWorksheet == null || Array.IndexOf(value, workbook.WindowOptions.SelectedWorksheet) < 0))
                        {
                            this.ActiveWorksheet = value.First();
                        }
                    }
                    else
                    {
                        // A null or empty array is stored as given, and the tabs' selected flags
                        // are left untouched.
                        _selectedWorksheets = value;
                    }
                    this.VerifyState();
                    this.OnPropertyChanged("SelectedWorksheets");
                }
            }
        }

        [WFSuppressWidgetMember]
        [JSSuppressWidgetMember]
        public Infragistics.Undo.UndoManager UndoManager
        {
            get
            {
                return _undoManager;
            }
            set
            {
                if (value != _undoManager)
                {
                    if (value == null)
                    {
                        // A null manager is refused; turning undo off goes through IsUndoEnabled,
                        // so UndoManager is never null after construction.
                        throw new InvalidOperationException("UndoManager property can not be set to null. Set IsUndoEnabled to false instead.");
                    }
                    Infragistics.Undo.UndoManager oldValue = _undoManager;
                    _undoManager = value;
                    if (oldValue != null)
                    {
                        // The old manager's history is cleared and its handler detached before the
                        // new one is attached, so the old manager does not keep entries for this
                        // spreadsheet or raise changes here.
                        this.ClearUndoHistory(oldValue);
                        if (_undoManagerHandler != null)
                        {
                            _undoManagerHandler.Detach();
                            _undoManagerHandler = null;
                        }
                    }
                    // The cached copy is kept so OnWorkbookChanged can clear history even when it
                    // cannot read the old value through the property.
                    _cachedUndoManager = value;
                    if (value != null)
                    {
                        // A weak handler is used so the undo manager does not keep the spreadsheet
                        // alive through its event subscription.
                        _undoManagerHandler = new WeakPropertyChangedHandler<Spreadsheet>(this, value, new Action<Spreadsheet, object, PropertyChangedEventArgs>(this.OnUndoManagerPropertyChanged));
                        value.PropertyChanged += _undoManagerHandler.OnEvent;
                    }
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged | InternalFlags.NeedsCanUndoRedoVerification);
                    this.OnPropertyChanged("UndoManager");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        [JSSuppressWidgetMemberCopy]
        public PointF? ValidationInputMessagePosition
        {
            get
            {
                return _validationInputMessagePosition;
            }
            set
            {
                if (value != _validationInputMessagePosition)
                {
                    _validationInputMessagePosition = value;
                    this.VerifySheetManager();
                    if (_sheetManager != null)
                    {
                        // The position is pushed to the current sheet manager's worksheet, so it
                        // applies only to the worksheet shown now.
                        _sheetManager.Worksheet.ValidationInputMessagePosition = this.ValidationInputMessagePosition;
                    }
                    this.OnPropertyChanged("ValidationInputMessagePosition");
                }
            }
        }

        private void OnWorkbookChanged(Workbook oldWorkbook, Workbook newWorkbook)
        {
            if (oldWorkbook != null)
            {
                // The old workbook's undo entries are dropped first, then the owner is
                // unregistered, invalid-value circles are cleared and pending calculations are
                // cancelled, so the old workbook no longer affects this control.
                this.ClearUndoHistory(_cachedUndoManager, oldWorkbook);
                oldWorkbook.UnregisterOwner(_ownerToRegister);
                foreach (Worksheet worksheet in oldWorkbook.Worksheets)
                {
                    worksheet.CellsWithInvalidValueCircles.Clear();
                }
                oldWorkbook.CalcEngine.CancelCalculations();
            }
            if (newWorkbook != null)
            {
                newWorkbook.RegisterOwner(_ownerToRegister);
            }
            this.ForceExitEditMode(false);
            // Any pending notice that the workbook is dirty belongs to the old workbook and is
            // dropped.
            this.SetFlag(InternalFlags.NeedsWorkbookDirtiedNotification, false);
            _tabManager.Workbook = newWorkbook;
            if (this.View != null)
            {
                // With a real view attached, the sheet manager is built at once if initialization
                // has not finished, and state is checked right away. With no view, checking is
                // queued to run later.
                if (!this.GetFlag(InternalFlags.IsInitialized))
                {
                    this.VerifySheetManager();
                }
                this.VerifyState();
                return;
            }
            this.QueueAsyncVerification();
        }

        [WFSuppressWidgetMember]
        public Workbook Workbook
        {
            get
            {
                return _workbook;
            }
            set
            {
                if (value != _workbook)
                {
                    Workbook oldValue = _workbook;
                    _workbook = value;
                    this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    this.OnWorkbookChanged(oldValue, value);
                    this.OnPropertyChanged("Workbook");
                }
            }
        }

        [WFWidgetDesignTimeHidden]
        public int ZoomLevel
        {
            get
            {
                return _zoomLevel;
            }
            set
            {
                if (value != _zoomLevel)
                {
                    _zoomLevel = value;
                    if (!this.GetFlag(InternalFlags.IsInitializingZoomLevel))
                    {
                        this.VerifySheetManager();
                        if (_sheetManager != null)
                        {
                            // The zoom change is run through the undo system so it can be undone.
                            // The setter body reads ZoomLevel when it runs, not when it was
                            // queued.
                            this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Zoom, new Action(() =>
                            {
                                _sheetManager.SetZoom(this.ZoomLevel);
                            }), null, false, null, true, false);
                        }
                    }
                    this.OnPropertyChanged("ZoomLevel");
                }
            }
        }

        internal SpreadsheetPane ActiveCellPane
        {
            get
            {
                if (_sheetManager == null)
                {
                    return null;
                }
                return _sheetManager.ActiveCellPane;
            }
        }

        internal SpreadsheetCellEditManager CellEditManager
        {
            get
            {
                return _cellEditManager;
            }
        }

        internal bool IsInEditModeResolved
        {
            get
            {
                // The control counts as editing when either a cell is being edited or a tab is
                // being renamed.
                return this.TabInEdit != null || this.IsInEditMode;
            }
        }

        internal bool IsInitializing
        {
            get
            {
                return this.GetFlag(InternalFlags.IsInitializing);
            }
        }

        internal bool IsInitializingCellEditor
        {
            get
            {
                return this.GetFlag(InternalFlags.IsInitializingCellEditor);
            }
        }

        internal bool IsSynchronizationSuspended
        {
            get
            {
                return _suspendSynchronizationCount > 0;
            }
        }

        internal SpreadsheetMouseOperation MouseOperationWithCapture
        {
            get
            {
                return _mouseOperationWithCapture;
            }
            set
            {
                if (value != _mouseOperationWithCapture)
                {
                    _mouseOperationWithCapture = value;
                    // When mouse capture ends and a command availability notice is still waiting,
                    // verification is queued so it is not delayed further during the drag.
                    if (value == null && this.GetFlag(InternalFlags.NotifyCanExecuteChanged))
                    {
                        this.QueueAsyncVerification();
                    }
                }
            }
        }

        internal IList<string> NameBoxItems
        {
            get
            {
                return _namedReferenceList;
            }
        }

        internal string NameBoxValue
        {
            get
            {
                return _nameBoxValue;
            }
            private set
            {
                if (value != _nameBoxValue)
                {
                    _nameBoxValue = value;
                    _viewResolved.OnNameBoxValueChanged();
                    this.OnPropertyChanged("NameBoxValue");
                }
            }
        }

        internal bool NeedsFormatChangeNotification
        {
            get
            {
                return this.GetFlag(InternalFlags.NeedsFormatChangeNotification);
            }
            set
            {
                // This setter ignores the value it is given; any assignment, even false, only
                // queues the flag. Clearing happens elsewhere.
                this.QueueInvalidation(InternalFlags.NeedsFormatChangeNotification);
            }
        }

        internal bool NeedsFormulaBarValueVerification
        {
            get
            {
                return this.GetFlag(InternalFlags.NeedsFormulaBarValueVerification);
            }
            set
            {
                // As with the format flag, any assignment only queues the check and never clears
                // it.
                this.QueueInvalidation(InternalFlags.NeedsFormulaBarValueVerification);
            }
        }

        internal PixelConverter PixelConverter
        {
            get
            {
                return _pixelConverter;
            }
        }

        internal ISpreadsheetResourceProvider ResourceProvider
        {
            get
            {
                return _resourceProvider;
            }
            set
            {
                if (value != _resourceProvider)
                {
                    _resourceProvider = value;
                    if (_sheetManager != null)
                    {
                        _sheetManager.ResourceProvider = value;
                    }
                    this.OnPropertyChanged("ResourceProvider");
                }
            }
        }

        internal SpreadsheetPaneManager SheetManager
        {
            get
            {
                return _sheetManager;
            }
        }

        internal SpreadsheetTabEditManager TabEditManager
        {
            get
            {
                return _tabEditManager;
            }
        }

        internal SpreadsheetTabInfo TabInEdit
        {
            get
            {
                // Returns null when there is no tab manager, so IsInEditModeResolved can be read
                // safely.
                if (_tabManager == null)
                {
                    return null;
                }
                return _tabManager.TabInEdit;
            }
        }

        internal SpreadsheetTabManager TabManager
        {
            get
            {
                return _tabManager;
            }
        }
    }
}
