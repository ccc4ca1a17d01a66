/*
 * Holds the panes, column scroll regions and row scroll regions for one worksheet view, and turns
 * changes in those objects into layout and invalidation work. The constructor builds a writable
 * observable collection for each kind. It exposes each one through a read-only wrapper and, for
 * regions, through a list typed as the shared base region type. It registers the manager as
 * listener on all of them. Change notices from these sub-objects arrive in
 * OnSubObjectPropertyChanged. That method turns scroll offsets into a start index plus a hidden
 * leading extent, marks layout dirty, and queues invalidation flags for selection, the active
 * cell, drop-down buttons and workbook selection sync. The BringIntoView family computes new start
 * indices for a pane's scroll regions from worksheet item positions, viewport sizes and
 * frozen-region state.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Controls.Grids;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Manages the collection of <see cref="SpreadsheetPane"/> instances.
    /// </summary>
    internal partial class SpreadsheetPaneManager : PropertyChangeNotifierExtended, ISpreadsheetPaneOwner
    {
        #region Member Variables

        /// <summary>
        /// Writable source of panes; only the read-only wrapper in _panes is exposed publicly, and
        /// both refer to the same items.
        /// </summary>
        private ObservableCollectionExtended<SpreadsheetPane> _panesSource;
        private ReadOnlyNotifyCollection<SpreadsheetPane> _panes;

        /// <summary>
        /// Writable source of column regions, exposed read-only through _columns and as base-typed
        /// items through _columnItems.
        /// </summary>
        private ObservableCollectionExtended<SpreadsheetColumnScrollRegion> _columnsSource;
        private ReadOnlyNotifyCollection<SpreadsheetColumnScrollRegion> _columns;

        /// <summary>
        /// Writable source of row regions, exposed read-only through _rows and as base-typed items
        /// through _rowItems.
        /// </summary>
        private ObservableCollectionExtended<SpreadsheetRowScrollRegion> _rowsSource;
        private ReadOnlyNotifyCollection<SpreadsheetRowScrollRegion> _rows;

        /// <summary>
        /// Base-typed views over the column and row sources, created in the constructor so callers
        /// can treat both kinds of region the same way.
        /// </summary>
        private IList<SpreadsheetScrollRegion> _columnItems;
        private IList<SpreadsheetScrollRegion> _rowItems;

        private Grids.Core.SpreadsheetPane _activePane;
        private Infragistics.Documents.Excel.WorksheetTable _activeTable;
        private readonly Infragistics.Documents.Excel.Worksheet _worksheet;
        private readonly Grids.Core.InViewPaneInfo _inViewPaneInfo;
        /// <summary>
        /// The scroll range text exactly as it was last assigned; the ScrollRange setter parses it
        /// into _scrollRangeAddress.
        /// </summary>
        private string _scrollRange;


        private Portable.Size _usedRangeSize;
        private Portable.Size _scrollRangeSize;
        private Portable.Size _maxRangeSize;

        private double _splitterWidth;
        private double _splitterHeight;

        private Func<Grids.Core.SpreadsheetPane, Grids.Core.SpreadsheetSelection> _selectionFactory;
        private Func<Grids.Core.SpreadsheetPane, bool> _onActivePaneChanging;
        /// <summary>
        /// Called by AutoSizeRowsOrColumns when protection does not allow the resize.
        /// </summary>
        private Func<SpreadsheetUserPromptInfo, bool> _onPrompt;
        private SpreadsheetPane _activeCellPane;

        private readonly SpreadsheetTabManager _tabManager;

        private WorkbookFontSnapshot _normalStyleFont;

        private int _firstUnfrozenColumnIndex;
        private int _firstUnfrozenRowIndex;

        /// <summary>
        /// Wraps VerifyState so that state verification can be deferred.
        /// </summary>
        private DeferredOperation _deferredOperation;

        private ISpreadsheetResourceProvider _resourceProvider;

        /// <summary>
        /// OnSubObjectPropertyChanged clears the SelectionCheck bit whenever a notice comes from
        /// the active pane's selection.
        /// </summary>
        private ChangeActions _pendingChangeActions;

        private bool _showFormulasInCells;

        private Tuple<string, string> _activeCellInputMessage;
        private PointF? _activeCellInputMessagePosition;
        private double _dpiX, _dpiY;
        private double _pixelSizeX, _pixelSizeY;

        internal readonly SpreadsheetOwnerState OwnerState;
        private IPropertyChangeListener _privateListener;

        /// <summary>
        /// Expensive operations waiting to run; IsLayoutDirty suspends this work around its own
        /// change notice and then restarts the callback.
        /// </summary>
        private readonly Queue<DisposableAction> _expensiveOperations;
        private TimedOperation _deferredExpensiveOperation;
        private SpreadsheetScrollInfo _scrollInfoInDrag;
        private const int ExpensiveOperationInterval = 50;

        /// <summary>
        /// Bit field read and written through GetFlag, SetFlag and SetNotificationFlag; several
        /// boolean properties below are views onto it.
        /// </summary>
        private InternalFlags _flags = InternalFlags.InitialFlags;
        /// <summary>
        /// Starts true, so the first pass always lays out.
        /// </summary>
        private bool _isLayoutDirty = true;
        private Portable.Size _availableSize = Portable.Size.Empty;

        /// <summary>
        /// Every cached range starts as Empty; the ScrollRange setter keeps _scrollRangeAddress in
        /// step with _scrollRange.
        /// </summary>
        private SpreadsheetCellRange _scrollRangeAddress = SpreadsheetCellRange.Empty;
        private SpreadsheetCellRange _usedRangeAddress = SpreadsheetCellRange.Empty;
        private SpreadsheetCellRange _actualUsedRangeAddress = SpreadsheetCellRange.Empty;
        private SpreadsheetCellRange _maxRangeAddress = SpreadsheetCellRange.Empty;
        #endregion Member Variables



        #region Constructor
        /// <summary>
        /// Checks worksheet, selectionFactory, onPrompt, tabManager and ownerState for null before
        /// any field is assigned. onActivePaneChanging is stored without that check. The last three
        /// initialisation calls run only after every field, collection and listener has been set
        /// up.
        /// </summary>
        internal SpreadsheetPaneManager(Worksheet worksheet, Func<Grids.Core.SpreadsheetPane, Grids.Core.SpreadsheetSelection> selectionFactory,
            Func<Grids.Core.SpreadsheetPane, bool> onActivePaneChanging, Func<SpreadsheetUserPromptInfo, bool> onPrompt
            , SpreadsheetTabManager tabManager, SpreadsheetOwnerState ownerState)
        {
            CoreUtilities.ValidateNotNull(worksheet, "worksheet");
            CoreUtilities.ValidateNotNull(selectionFactory, "selectionFactory");
            CoreUtilities.ValidateNotNull(onPrompt, "onPrompt");
            CoreUtilities.ValidateNotNull(tabManager, "tabManager");
            CoreUtilities.ValidateNotNull(ownerState, "ownerState");
            


            // ManageListenerHelper assigns the new collection to the ref field and registers this
            // manager as its listener, so the collection's notices reach
            // OnSubObjectPropertyChanged.
            PropertyChangeListenerList.ManageListenerHelper<ObservableCollectionExtended<SpreadsheetPane>>(ref _panesSource, new ObservableCollectionExtended<SpreadsheetPane>(false, true), this, false);
            _panes = new ReadOnlyNotifyCollection<SpreadsheetPane>(_panesSource);            
            PropertyChangeListenerList.ManageListenerHelper<ObservableCollectionExtended<SpreadsheetColumnScrollRegion>>(ref _columnsSource, new ObservableCollectionExtended<SpreadsheetColumnScrollRegion>(false, true), this, false);
            _columns = new ReadOnlyNotifyCollection<SpreadsheetColumnScrollRegion>(_columnsSource);
            PropertyChangeListenerList.ManageListenerHelper<ObservableCollectionExtended<SpreadsheetRowScrollRegion>>(ref _rowsSource, new ObservableCollectionExtended<SpreadsheetRowScrollRegion>(false, true), this, false);
            _rows = new ReadOnlyNotifyCollection<SpreadsheetRowScrollRegion>(_rowsSource);

            // These lists are built over the same source collections, so items added to
            // _rowsSource or _columnsSource appear here too.
            _rowItems = CoreUtilities.CreateObservableTypedList<SpreadsheetScrollRegion>(_rowsSource);
            _columnItems = CoreUtilities.CreateObservableTypedList<SpreadsheetScrollRegion>(_columnsSource);

            // The private listener sends notices to OnPrivateObjectPropertyChanged, which is a
            // separate path from the sub-object notices handled below.
            _privateListener = new PropertyChangeListener<SpreadsheetPaneManager>(this, (m, s, p, e) => m.OnPrivateObjectPropertyChanged(s, p, e), false);
            _worksheet = worksheet;

            _selectionFactory = selectionFactory;
            _onActivePaneChanging = onActivePaneChanging;
            _onPrompt = onPrompt;
            _deferredOperation = new DeferredOperation(VerifyState);
            _inViewPaneInfo = new InViewPaneInfo(this);
            _tabManager = tabManager;
            // Takes a snapshot of the workbook's normal style font once, at construction.
            _normalStyleFont = new WorkbookFontSnapshot(_worksheet.Workbook.Styles.NormalStyle.StyleFormatInternal);

            _expensiveOperations = new Queue<DisposableAction>();

            // Tab selection and owner state report through the private listener; OwnerState is
            // assigned before it is hooked up.
            SpreadsheetUtilities.AddListener(_tabManager.SelectedTabs, _privateListener, true);
            OwnerState = ownerState;
            SpreadsheetUtilities.AddListener(OwnerState, _privateListener, true);
            

            InitializeMaxRangeAddress();            
            InitializeDpi();
            UpdateCachedProperties();
        }

        #endregion Constructor



        #region Base Class Overrides

        #region OnSubObjectPropertyChanged

        /// <summary>
        /// Dispatches on the property name. A null name is mapped to "" so it matches no case, but
        /// the selection check after the switch and the base call still run.
        /// </summary>
        internal override void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            switch (property ?? "")
            {
                case "Offset":
                    // Offset changes are ignored while scroll info is being initialised, so
                    // offsets pushed during setup do not write back into the region's start index.
                    if (!GetFlag(InternalFlags.IsInitializingScrollInfo) && sender is SpreadsheetScrollInfo)
                    {
                        var scrollInfo = (SpreadsheetScrollInfo)sender;
                        var scrollRegion = scrollInfo.Owner;

                        // Rounds half away from zero, so 12.5 becomes 13. The item containing that
                        // offset becomes the start index. The part of that item scrolled past,
                        // offset minus the item's Offset, becomes StartIndexOutOfViewExtent. For
                        // example, an item starting at 100 and an offset of 130 leave 30 item
                        // units, converted to pixels, hidden.
                        long offset = (long)Infragistics.Documents.Excel.MathUtilities.MidpointRoundingAwayFromZero(scrollInfo.Offset);

                        var posFromOffset = scrollRegion.IsRowHeader
                            ? _worksheet.GetRowPositionFromOffset(offset)
                            : GetColumnPositionFromOffset(offset);

                        // The cast to Func is needed so that both branches of the conditional have
                        // one delegate type.
                        var toPixelsFunc = scrollRegion.IsRowHeader
                            ? (Func<long, double>)GetPixelsFromRowItemPosUnits
                            : GetPixelsFromColumnItemPosUnits;

                        scrollRegion.StartIndex = posFromOffset.Index;
                        scrollRegion.StartIndexOutOfViewExtent = toPixelsFunc((int)(offset - posFromOffset.Offset));

                        IsLayoutDirty = true;
                        
                    }
                    break;

                
                // A start index change affects layout and drop-down buttons; an EndIndex change
                // below only queues the drop-down button check.
                case "StartIndex":
                    if (sender is SpreadsheetScrollRegion)
                    {
                        IsLayoutDirty = true;
                        QueueInvalidation(InternalFlags.VerifyDropDownButtons);
                    }
                    break;

                case "EndIndex":
                    
                    if (sender is SpreadsheetScrollRegion)
                        QueueInvalidation(InternalFlags.VerifyDropDownButtons);

                    break;

                case "ActivePane":
                    // Reacts only when this manager itself reports ActivePane. It re-verifies the
                    // active selection and queues selection and active-cell work. It adds a
                    // workbook selection update when more than one tab is selected, and copies the
                    // pane location back to the worksheet's display options when GetPaneLocation
                    // returns one.
                    if (sender == this)
                    {
                        VerifyActiveSelection();

                        QueueInvalidation(InternalFlags.HasSelectionChanged | InternalFlags.HasActiveCellChanged | InternalFlags.VerifyActiveCellPane | InternalFlags.VerifyActiveCellInputMessage);
                        if (_tabManager.SelectedTabs.Count > 1)
                            QueueInvalidation(InternalFlags.NeedsExcelSelectionUpdate);

                        // We need to update the ActivePane setting of the worksheet so it is in sync.
                        if (this.GetPaneLocation(this.ActivePane) is PaneLocation paneLocation)
                            this.Worksheet.DisplayOptions.ActivePane = paneLocation;
                    }
                    break;

                // Collection change notices count as a selection change only when the sender's
                // type is one of the two cell-range collection types held in SpreadsheetUtilities.
                case "Add":
                case "Remove":
                case "Replace":
                case "Move":
                case "Reset":
                    var type = sender.GetType();
                    if (type == SpreadsheetUtilities.OCE_CellRange ||
                        type == SpreadsheetUtilities.ARS_CellRange_Int)
                    {
                        _pendingChangeActions &= ~ChangeActions.SelectionCheck;
                        QueueInvalidation(InternalFlags.HasSelectionChanged | InternalFlags.NeedsExcelSelectionUpdate);
                    }
                    break;

                // Active-cell flags are queued only for the active pane's selection, but the
                // workbook selection update is queued for any sender.
                case "ActiveCell":
                    if (ActivePane != null && sender == ActivePane.Selection)
                    {
                        _pendingChangeActions &= ~ChangeActions.SelectionCheck;

                        QueueInvalidation(InternalFlags.HasActiveCellChanged | InternalFlags.VerifyActiveCellPane);
                    }
                    QueueInvalidation(InternalFlags.NeedsExcelSelectionUpdate);
                    break;

                case "ResourceVersion":
                    // Only the current provider's version counts; the grid line pen is marked
                    // dirty so that it is rebuilt with the new resources.
                    if (sender == ResourceProvider)
                    {
                        _inViewPaneInfo.DirtyGridLinePen();
                        IsLayoutDirty = true;
                    }
                    break;

                // Each of these selection-shape changes queues a workbook selection update;
                // SelectionCheck is cleared only when the active pane's selection sent the notice.
                case "AvailableColumnRange":
                case "AvailableRowRange":
                case "CellSelectionMode":
                case "ActiveCellRangeIndex":
                case "ActiveCellAsRange":
                    if (ActivePane != null && sender == ActivePane.Selection)
                        _pendingChangeActions &= ~ChangeActions.SelectionCheck;

                   QueueInvalidation(InternalFlags.NeedsExcelSelectionUpdate);
                    break;

                case "IsRangeChangeSuspended":

                    // Forwarded only when a scroll info object sends it.
                    if (sender is SpreadsheetScrollInfo)
                        OnIsRangeChangeSuspendedChanged((SpreadsheetScrollInfo)sender);

                    break;
            }

            // Also catches active-selection notices for names not listed in the switch, so any
            // change on that selection clears SelectionCheck.
            if (ActivePane != null && sender == ActivePane.Selection)
                _pendingChangeActions &= ~ChangeActions.SelectionCheck;

            base.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        #endregion //OnSubObjectPropertyChanged

        #endregion Base Class Overrides



        #region Properties

        #region ActiveCellPane



        /// <summary>
        /// Can only be changed inside the manager; the notice is raised only when the reference
        /// differs.
        /// </summary>
        internal SpreadsheetPane ActiveCellPane
        {
            get
            {
                return _activeCellPane;
            }

            private set
            {
                if (_activeCellPane != value)
                {
                    _activeCellPane = value;
                    OnPropertyChanged("ActiveCellPane");
                }
            }
        }

        #endregion //ActiveCellPane

        #region ActiveCellInputMessage
        internal Tuple<string, string> ActiveCellInputMessage
        {
            get { return _activeCellInputMessage; }
            private set
            {
                // Tuple does not overload !=, so this compares references. A new tuple holding the
                // same two strings still raises the notice.
                if( _activeCellInputMessage != value )
                {
                    _activeCellInputMessage = value;
                    OnPropertyChanged( "ActiveCellInputMessage" );
                }
            }
        }
        #endregion //ActiveCellInputMessage

        #region ActiveCellInputMessagePosition
        internal PointF? ActiveCellInputMessagePosition
        {
            get { return _activeCellInputMessagePosition; }
            private set
            {
                // The lifted comparison on PointF? treats null and a point as different, and
                // compares two points by X and Y.
                if( _activeCellInputMessagePosition != value )
                {
                    _activeCellInputMessagePosition = value;
                    OnPropertyChanged( "ActiveCellInputMessagePosition" );
                }
            }
        }
        #endregion //ActiveCellInputMessagePosition

        #region ActivePane

        /// <summary>
        /// Gets the current active spreadsheet pane.
        /// </summary>
        public SpreadsheetPane ActivePane
        {
            get
            {
                return _activePane;
            }
            // A change raises "ActivePane", which OnSubObjectPropertyChanged handles when this
            // manager is the sender.
            protected set
            {
                if (_activePane != value)
                {
                    _activePane = value;

                    OnPropertyChanged("ActivePane");
                }
            }
        }

        #endregion ActivePane

        #region ActiveSelectionOverride

        private SpreadsheetSelection _activeSelectionOverride;

        /// <summary>
        /// Setting a different value re-runs VerifyActiveSelection at once and raises no notice of
        /// its own.
        /// </summary>
        internal SpreadsheetSelection ActiveSelectionOverride
        {
            get { return _activeSelectionOverride; }
            set
            {
                if (value != _activeSelectionOverride)
                {
                    _activeSelectionOverride = value;
                    VerifyActiveSelection();
                }
            }
        }
        #endregion //ActiveSelectionOverride

        #region ActiveTable

        /// <summary>
        /// Gets the current active table or null if the current selection is not in the data area of a table.
        /// </summary>
        public Infragistics.Documents.Excel.WorksheetTable ActiveTable
        {
            get
            {
                return _activeTable;
            }
            private set
            {
                if (_activeTable != value)
                {
                    _activeTable = value;

                    OnPropertyChanged("ActiveTable");
                }
            }
        }

        #endregion ActiveTable

        #region ColumnHeaderAreaExtent

        internal double ColumnHeaderAreaExtent { get; set; }

        #endregion ColumnHeaderAreaExtent

        #region ColumnItems

        /// <summary>
        /// Holds the same items as Columns, typed as the shared base region type.
        /// </summary>
        public IList<SpreadsheetScrollRegion> ColumnItems { get { return _columnItems; } }

        #endregion ColumnItems

        #region Columns

        /// <summary>
        /// Retrieves a read-only collection of all the columns for the current pane.
        /// </summary>
        public IList<SpreadsheetColumnScrollRegion> Columns
        {
            get
            {
                return _columns;
            }
        }

        #endregion Columns

        #region ColumnsSource

        protected ObservableCollectionExtended<SpreadsheetColumnScrollRegion> ColumnsSource
        {
            get
            {
                return _columnsSource;
            }
        }

        #endregion ColumnsSource

        #region HasFrozenPanes

        /// <summary>
        /// Read-only view of the HasFrozenPanes flag; the BringIntoView methods use it to skip
        /// scrolling inside frozen regions.
        /// </summary>
        internal bool HasFrozenPanes
        {
            get
            {
                return GetFlag(InternalFlags.HasFrozenPanes);
            }
        }

        #endregion HasFrozenPanes

        #region HasHorizontalScrollBar

        /// <summary>
        /// Indicates whether the last row horizontal scroll bar is visible.
        /// </summary>
        public bool HasHorizontalScrollBar
        {
            get
            {
                return GetFlag(InternalFlags.HasHorizontalScrollBar);
            }
            private set
            {
                // SetNotificationFlag's result decides whether HasScrollBarChanged is also set;
                // the vertical bar below follows the same rule.
                if (SetNotificationFlag(InternalFlags.HasHorizontalScrollBar, value))
                    SetFlag(InternalFlags.HasScrollBarChanged, true);
            }
        }

        #endregion HasHorizontalScrollBar

        #region HasSingleSelectionWithAllRowsAndColumns

        internal bool HasSingleSelectionWithAllRowsAndColumns
        {
            get
            {
                return GetFlag(InternalFlags.HasSingleSelectionWithAllRowsAndColumns);
            }
            private set
            {
                // The result is ignored here, so this flag never sets HasScrollBarChanged.
                SetNotificationFlag(InternalFlags.HasSingleSelectionWithAllRowsAndColumns, value);
            }
        }

        #endregion //HasSingleSelectionWithAllRowsAndColumns

        #region HasVerticalScrollBar

        /// <summary>
        /// Indicates whether the current last column vertical scroll bar is visible.
        /// </summary>
        public bool HasVerticalScrollBar
        {
            get
            {
                return GetFlag(InternalFlags.HasVerticalScrollBar);
            }
            private set
            {
                if (SetNotificationFlag(InternalFlags.HasVerticalScrollBar, value))
                    SetFlag(InternalFlags.HasScrollBarChanged, true);
            }
        }

        #endregion HasVerticalScrollBar

        #region HasPendingZoomToSelection
        internal bool HasPendingZoomToSelection
        {
            // True whenever the worksheet holds a pending zoom-to-selection region.
            get { return this._worksheet._pendingZoomToSelectionRegion != null; }
        }
        #endregion //HasPendingZoomToSelection

        #region IsLayoutDirty

        /// <summary>
        /// Gets or sets a value indicating that the spreadsheet needs to be remeasured.
        /// </summary>
        public bool IsLayoutDirty
        {
            get
            {
                return _isLayoutDirty;
            }
            // Assigning the current value does nothing. Otherwise expensive operations are
            // suspended before the value changes and the notice is raised, and their timed
            // callback is started again afterwards.
            protected set
            {
                if (_isLayoutDirty != value)
                {
                    SuspendExpensiveOperation();

                    _isLayoutDirty = value;

                    OnPropertyChanged("IsLayoutDirty");

                    StartExpensiveActionCallback();
                }
            }
        }

        #endregion IsLayoutDirty

        #region Panes

        /// <summary>
        /// Retrieves a read-only collection of all the panes.
        /// </summary>
        public IList<SpreadsheetPane> Panes
        {
            get
            {
                return _panes;
            }
        }

        #endregion Panes

        #region PanesSource

        protected ObservableCollectionExtended<SpreadsheetPane> PanesSource
        {
            get
            {
                return _panesSource;
            }
        }

        #endregion PanesSource

        #region PixelSizeX
        /// <summary>
        /// Gets the pixel size of the picture in the horizontal direction.
        /// </summary>
        internal double PixelSizeX { get { return _pixelSizeX; } }
        #endregion //PixelSizeX

        #region PixelSizeY
        /// <summary>
        /// Gets the pixel size of the picture in the vertical direction.
        /// </summary>
        internal double PixelSizeY { get { return _pixelSizeY; } }
        #endregion //PixelSizeY

        #region PreviousAvailableSize

        internal Portable.Size PreviousAvailableSize
        {
            // Starts as Portable.Size.Empty.
            get { return _availableSize; }
        }

        #endregion PreviousAvailableSize

        #region ResourceProvider

        internal ISpreadsheetResourceProvider ResourceProvider
        {
            get
            {
                return _resourceProvider;
            }
            // ManageListenerHelper moves listener registration from the old provider to the new
            // one. The new provider's ResourceVersion changes then reach the "ResourceVersion"
            // case in OnSubObjectPropertyChanged.
            set
            {
                if (_resourceProvider != value)
                {
                    PropertyChangeListenerList.ManageListenerHelper(ref _resourceProvider, value, this, true);
                    _inViewPaneInfo.DirtyGridLinePen();

                    OnPropertyChanged("ResourceProvider");
                    QueueInvalidation(InternalFlags.HasResourceProviderChanged);
                }
            }
        }

        #endregion ResourceProvider

        #region RowHeaderAreaExtent

        internal double RowHeaderAreaExtent { get; set; }

        #endregion RowHeaderAreaExtent

        #region RowItems

        /// <summary>
        /// Holds the same items as Rows, typed as the shared base region type.
        /// </summary>
        public IList<SpreadsheetScrollRegion> RowItems { get { return _rowItems; } }

        #endregion RowItems

        #region Rows

        /// <summary>
        /// Retrieves a read-only collection of all the rows for the current pane.
        /// </summary>
        public IList<SpreadsheetRowScrollRegion> Rows
        {
            get
            {
                return _rows;
            }
        }

        #endregion Rows

        #region RowsSource

        protected ObservableCollectionExtended<SpreadsheetRowScrollRegion> RowsSource
        {
            get
            {
                return _rowsSource;
            }
        }

        #endregion RowsSource

        #region ScrollRange

        /// <summary>
        /// Gets or sets the range that defines the maximum visible area that can be scrolled.
        /// </summary>
        public string ScrollRange
        {
            get
            {
                return _scrollRange;
            }
            // A null or empty value gives an Empty address without parsing. Any other value is
            // read as an A1 reference on this worksheet, and a null region also gives Empty. The
            // string is stored as given, so only an exact text change raises the notice.
            set
            {
                if (value != _scrollRange)
                {
                    var region = string.IsNullOrEmpty(value)
                        ? null
                        : _worksheet.GetRegion(value, CellReferenceMode.A1);

                    _scrollRangeAddress = region == null
                        ? SpreadsheetCellRange.Empty
                        : new SpreadsheetCellRange(region.FirstRow,
                            region.FirstColumn,
                            region.LastRow,
                            region.LastColumn);

                    _scrollRange = value;

                    OnPropertyChanged("ScrollRange");
                }
            }
        }

        #endregion

        #region SplitterHeight

        internal double SplitterHeight
        {
            get
            {
                return _splitterHeight;
            }
            set
            {
                // Plain double comparison; any different value raises the notice.
                if (_splitterHeight != value)
                {
                    _splitterHeight = value;

                    OnPropertyChanged("SplitterHeight");
                }
            }
        }

        #endregion SplitterHeight

        #region SplitterWidth

        internal double SplitterWidth
        {
            get
            {
                return _splitterWidth;
            }
            set
            {
                if (_splitterWidth != value)
                {
                    _splitterWidth = value;

                    OnPropertyChanged("SplitterWidth");
                }
            }
        }

        #endregion SplitterWidth

        #region TabManager

        internal SpreadsheetTabManager TabManager
        {
            get
            {
                return _tabManager;
            }
        }

        #endregion TabManager

        #region Worksheet
        internal Worksheet Worksheet
        {
            get { return _worksheet; }
        }

        #endregion Worksheet

        #region ZoomLevel

        /// <summary>
        /// Starts at 1.0; only this class sets it.
        /// </summary>
        private double _zoomLevel = 1.0;

        /// <summary>
        /// Gets the current zoom level.
        /// </summary>
        public double ZoomLevel
        {
            get
            {
                return _zoomLevel;
            }
            private set
            {
                if (value != _zoomLevel)
                {
                    _zoomLevel = value;

                    // When the render cache asks to remeasure after a zoom change, resources are
                    // released before the ZoomLevel notice is raised.
                    if( this.OwnerState.RenderCache.ShouldRemeasureAfterZoomLevelChanged )
                        this.ReleaseResources();

                    OnPropertyChanged("ZoomLevel");
                }
            }
        }

        #endregion ZoomLevel

        #endregion Properties

        #region Methods

        #region ActivatePreviousPane
        /// <summary>
        /// Activates the previous pane in the collection.
        /// </summary>
        internal void ActivatePreviousPane()
        {
            // Passing false selects the previous pane; ActivateNextPane passes true.
            ActivateNextOrPreviousPane(false);
        }

        #endregion ActivatePreviousPane

        #region ActivateNextPane
        /// <summary>
        /// Activates the next pane in the collection.
        /// </summary>
        internal void ActivateNextPane()
        {
            ActivateNextOrPreviousPane(true);
        }

        #endregion ActivateNextPane

        #region AddTableColumnOrRow

        /// <summary>
        /// Does nothing without an active table; when a table is active, ActivePane is read without
        /// a null check.
        /// </summary>
        internal void AddTableColumnOrRow(bool isColumn)
        {
            var table = ActiveTable;
            if (table == null)
                return;

            var selection = ActivePane.Selection;

            if (isColumn)
            {
                // Inserts one column at index Columns.Count, after the table's last column. A
                // single-range selection one column wide then shifts one column along.
                table.InsertColumns(table.Columns.Count, 1);
                if (selection.CellRanges.Count == 1 && selection.CellRanges[0].Width == 1)
                    selection.Shift(0, 1);
            }
            else
            {
                // Inserts one data row at index DataAreaRegion.Height, after the last data row. A
                // single-range selection one row high then shifts one row down.
                table.InsertDataRows(table.DataAreaRegion.Height, 1);
                if (selection.CellRanges.Count == 1 && selection.CellRanges[0].Height == 1)
                    selection.Shift(1, 0);
            }
        }

        #endregion //AddTableColumnOrRow

        #region AreSelectedTabsProtected
        /// <summary>
        /// If all selected worksheets are protected of all are unprotected it retuns the protection state. Otherwise null is returned.
        /// </summary>
        internal bool? AreSelectedTabsProtected()
        {
            // Uses this worksheet's protection as the baseline and compares each selected tab's
            // worksheet against it. The first mismatch returns null. With no selected tabs the
            // result is this worksheet's state. For example, this sheet protected and tabs
            // [protected, unprotected] gives null.
            var firstIsProtected = _worksheet.IsProtected;

            if (_tabManager.SelectedTabs.Count > 0)
            {
                foreach (var tabInfo in _tabManager.SelectedTabs)
                {
                    var worksheet = tabInfo.Worksheet;
                    var isProtected = worksheet.IsProtected;
                    if (isProtected != firstIsProtected)
                        return null;
                }
            }

            return firstIsProtected;
        }

        #endregion //AreSelectedTabsProtected

        #region AutoSizeRowsOrColumns

        /// <summary>
        /// Triggers the ResizeRows or ResizeColumns event depending on the value of the rows parameter.
        /// </summary>
        /// <param name="rows"></param>
        internal void AutoSizeRowsOrColumns(bool rows)
        {
            // The protection state must be exactly true; false or null prompts the user with
            // InvalidProtectedWorksheetChange and stops. Rows use the selection's AllRows, columns
            // use its cell ranges, and full-sheet selections use the ResizeAll variants.
            var selection = this.ActivePane.Selection;

            var protectionState = this.GetSelectedTabProtectionState(rows ? WorksheetProtectionType.FormattingRows : WorksheetProtectionType.FormattingColumns);
            if (protectionState != true)
            {
                this._onPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidProtectedWorksheetChange, null, null));
                return;
            }

            if (rows)
            {
                if (selection.AreAllRowsSelected)
                    ResizeAllRows(-1);
                else
                    ResizeRows(-1, selection.AllRows.ToArray());
            }
            else
            {
                if (selection.AreAllColumnsSelected)
                    ResizeAllColumns(-1);
                else
                    AutoSizeColumns(selection.CellRanges.ToArray(), true);
            }
        }
        #endregion //AutoSizeRowsOrColumns   

        #region BringDirectionInView
        /// <summary>
        /// Scrolls one region of the pane so that the range's edge in the given direction comes
        /// into view. Left and Up use the range's first column or row and step back through
        /// previous visible items. Right and Down use its last column or row and step forward
        /// through next visible items. The default branch handles Down and any other value.
        /// </summary>
        internal void BringDirectionInView(Direction direction, SpreadsheetCellRange range, SpreadsheetPane pane = null)
        {
            if (pane == null)
                pane = ActivePane;

            Func<long, Infragistics.Documents.Excel.WorksheetItemPosition> getItemPositionFromOffset;
            Func<int, Infragistics.Documents.Excel.WorksheetItemPosition> getItemPosition;

            int rangeItem;
            SpreadsheetScrollRegion pixelAdjustedScrollRegion;
            Func<int, int?> getItem;
            switch (direction)
            {
                case Direction.Left:
                    getItemPositionFromOffset = GetColumnPositionFromOffset;
                    getItemPosition = _worksheet.GetColumnPosition;
                    rangeItem = range.FirstColumn;
                    pixelAdjustedScrollRegion = pane.ColumnScrollRegion;
                    getItem = GetPreviousVisibleColumn;

                    // A leftward target inside the first, frozen column region is always visible,
                    // so no scrolling is done; Up applies the same rule to rows.
                    if (HasFrozenPanes && Columns.Count > 0 && Columns[0].IsFrozen && rangeItem <= Columns[0].EndIndex)
                        return;
                    break;

                case Direction.Right:
                    getItemPositionFromOffset = GetColumnPositionFromOffset;
                    getItemPosition = _worksheet.GetColumnPosition;
                    rangeItem = range.LastColumn;
                    pixelAdjustedScrollRegion = pane.ColumnScrollRegion;
                    getItem = GetNextVisibleColumn;
                    break;

                case Direction.Up:
                    getItemPositionFromOffset = _worksheet.GetRowPositionFromOffset;
                    getItemPosition = _worksheet.GetRowPosition;
                    rangeItem = range.FirstRow;
                    pixelAdjustedScrollRegion = pane.RowScrollRegion;
                    getItem = GetPreviousVisibleRow;

                    if (HasFrozenPanes && Rows.Count > 0 && Rows[0].IsFrozen && rangeItem <= Rows[0].EndIndex)
                        return;

                    break;

                default:
                    getItemPositionFromOffset = _worksheet.GetRowPositionFromOffset;
                    getItemPosition = _worksheet.GetRowPosition;
                    rangeItem = range.LastRow;
                    pixelAdjustedScrollRegion = pane.RowScrollRegion;
                    getItem = GetNextVisibleRow;
                    break;
            }

            var range2 = pixelAdjustedScrollRegion.GetItemRange();

            // A target before the first shown item simply becomes the new first item, with no
            // hidden leading extent.
            if (rangeItem < range2.Start)
            {
                pixelAdjustedScrollRegion.StartIndex = rangeItem;
                pixelAdjustedScrollRegion.StartIndexOutOfViewExtent = 0;
                return;
            }
            else if (rangeItem > range2.End)
            {
                // move the scroll position so that the item range is all visible.
                var itemPosition = getItemPosition(rangeItem);
                double viewport = pixelAdjustedScrollRegion.ScrollInfo.Viewport;
                // This offset lines up the target's far edge with the viewport's far edge. For
                // example, an item at offset 500 with extent 20 in a 200 viewport gives 320, and
                // the item containing 320 becomes the candidate start.
                double offset = itemPosition.Offset + itemPosition.Extent - viewport;

                var scrollPosition = getItemPositionFromOffset((long)offset);
                var index = scrollPosition.Index;

                // if the start of the scroll position is out of view, move the scroll position
                // back one position.
                if (scrollPosition.Offset + viewport < itemPosition.End)
                {
                    int? index2 = getItem(index);
                    if (index2 != null)
                        index = index2.Value;
                }

                pixelAdjustedScrollRegion.StartIndex = index;
                pixelAdjustedScrollRegion.StartIndexOutOfViewExtent = 0;
            }
        }
        #endregion //BringDirectionInView

        #region BringIntoView

        /// <summary>
        /// Unions every range into one bounding range before scrolling, so the array needs at least
        /// one element.
        /// </summary>
        internal void BringIntoView(SpreadsheetPane pane, SpreadsheetCellRange[] ranges)
        {
            var range = ranges[0];
            for (int i = 1; i < ranges.Length; i++)
                range = range.Union(ranges[i]);

            BringIntoView(pane, range);
        }
        /// <summary>
        /// Scrolls the column region first and then the row region of the pane, which defaults to
        /// ActivePane, so that the range is visible.
        /// </summary>
        internal void BringIntoView(SpreadsheetPane pane, SpreadsheetCellRange range)
        {
            if (pane == null)
                pane = this.ActivePane;

            var invalidate = false;

            int? rangeStart = range.FirstRow;
            int? rangeEnd = range.LastRow;
            int? columnRangeStart = range.FirstColumn;
            int? columnRangeEnd = range.LastColumn;

            // With frozen panes, the pane for each corner of the range is looked up. An edge that
            // lies in a frozen row or column region is nulled, because it needs no scrolling. The
            // lower-right corner's pane becomes the one that scrolls.
            if (this.HasFrozenPanes)
            {
                var upperLeftPane = GetPaneForCell(range.UpperLeft);
                var lowerRightPane = GetPaneForCell(range.LowerRight);

                if (lowerRightPane.RowScrollRegion.IsFrozen)
                    rangeEnd = null;

                if (upperLeftPane.RowScrollRegion.IsFrozen)
                    rangeStart = null;

                if (lowerRightPane.ColumnScrollRegion.IsFrozen)
                    columnRangeEnd = null;

                if (upperLeftPane.ColumnScrollRegion.IsFrozen)
                    columnRangeStart = null;

                pane = lowerRightPane;
            }

            if (pane == null)
                return;

            var pixelAdjustedScrollRegion = pane.ColumnScrollRegion;
            invalidate = BringIntoView(pixelAdjustedScrollRegion, columnRangeStart, columnRangeEnd);

            pixelAdjustedScrollRegion = pane.RowScrollRegion;
            // The call comes before || so that the row region is always scrolled, even when the
            // column region already asked for invalidation.
            invalidate = BringIntoView(pixelAdjustedScrollRegion, rangeStart, rangeEnd) || invalidate;

            if (invalidate)
                IsLayoutDirty = true;
        }




        /// <summary>
        /// Returns true only when it changed the region's start index. A null start uses the end as
        /// a one-item range, and a null end uses the start. If both are null, nothing happens.
        /// </summary>
        private static bool BringIntoView(SpreadsheetScrollRegion scrollRegion, int? rangeStartObj, int? rangeEndObj)
        {
            int rangeStart, rangeEnd;
            if (rangeStartObj == null)
            {
                if (rangeEndObj == null)
                    return false;

                rangeStart = rangeEnd = rangeEndObj.Value;
            }
            else
            {
                rangeStart = rangeStartObj.Value;
                rangeEnd = rangeEndObj != null
                    ? rangeEndObj.Value
                    : rangeStart;
            }

            int regionEnd = scrollRegion.EndIndex;
            // When the last shown item is partly cut off and more than one item is shown, the
            // previous item counts as the last fully visible one. For example, start 10 and a
            // partial end of 20 gives 19.
            if (regionEnd > scrollRegion.StartIndex && scrollRegion.EndIndexOutOfViewExtent != 0)
                regionEnd--;

            if (rangeStart < scrollRegion.StartIndex || rangeEnd > regionEnd)
            {
                var startItemPosition = scrollRegion.GetItemPosition(rangeStart);
                var endItemPosition = scrollRegion.GetItemPosition(rangeEnd);

                // The view extent is measured at unzoomed scale; for example, 400 pixels at zoom 2
                // gives 200.
                var viewExtent = scrollRegion.ActualExtent / scrollRegion.ZoomLevel;

                var pixelSpan = scrollRegion.ConvertItemUnitsToPixels(endItemPosition.End - startItemPosition.Offset);
                scrollRegion.StartIndexOutOfViewExtent = 0;

                // When the range is larger than the view or begins before it, its first item
                // becomes the start. Otherwise the region scrolls just far enough that the range's
                // end meets the view's end.
                if (pixelSpan > viewExtent || rangeStart < scrollRegion.StartIndex)
                {
                    scrollRegion.StartIndex = rangeStart;
                }
                else
                {
                    long delta = scrollRegion.ConvertPixelsToItemUnits(viewExtent);
                    // The offset is clamped at 0. If it falls inside an item, for example 320
                    // inside an item spanning 310 to 330, that item would be partly hidden, so the
                    // item beginning at its End, here 330, becomes the start.
                    long offset = Math.Max(0, endItemPosition.End - delta);

                    var newPosition = scrollRegion.GetItemPositionFromOffset(offset);
                    scrollRegion.StartIndex = offset > newPosition.Offset
                        ? scrollRegion.GetItemPositionFromOffset(newPosition.End).Index
                        : newPosition.Index;
                }

                return true;
            }

            return false;
        }

        #endregion //BringIntoView    

        #region BringIntoView
        /// <summary>
        /// Places a point in the cell at a chosen fraction of the viewport. horizontalPosInCell and
        /// verticalPosInCell are fractions of the cell's extent, and columnPosition and rowPosition
        /// are fractions of the viewport. For example, a column at 1000 with extent 80, 0.5 in the
        /// cell, and 0.5 of a 400 viewport gives an offset of 1000 + 40 - 200 = 840.
        /// </summary>
        internal void BringIntoView(
            Grids.Core.SpreadsheetPane pane,
            Grids.Core.SpreadsheetCell cell,
            float columnPosition,
            float horizontalPosInCell,
            float rowPosition,
            float verticalPosInCell)
        {
            if (pane == null)
            {
                pane = ActivePane;
                if (pane == null)
                    return;
            }

            SpreadsheetColumnScrollRegion columnScrollRegion = pane.ColumnScrollRegion;
            var columnPos = _worksheet.GetColumnPosition((int)cell.Column);
            var scrollInfo = columnScrollRegion.ScrollInfo;
            double viewport = scrollInfo.Viewport;
            // Each term is truncated to long separately, and a negative result is clamped to 0.
            long offset = columnPos.Offset + (long)(columnPos.Extent * horizontalPosInCell) - (long)(viewport * columnPosition);
            if (offset < 0)
                offset = 0;

            var posOffsetFromOffset = GetColumnPositionFromOffset(offset);
            int index = posOffsetFromOffset.Index;

            // If the start item lies before the cell and the viewport measured from it does not
            // reach the cell's end, the index moves up by one, which is not necessarily the next
            // visible column.
            if (index < (int)cell.Column
                && posOffsetFromOffset.Offset + viewport < columnPos.End)
            {
                index++;
            }
            
            SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;
            var rowPos = _worksheet.GetRowPosition((int)cell.Row);
            var scrollInfoRow = rowScrollRegion.ScrollInfo;
            double viewportRow = scrollInfoRow.Viewport;
            // The row offset is built in double and truncated only once; zero fractions skip their
            // term.
            double offsetRow = rowPos.Offset;

            if (verticalPosInCell != 0)
                offsetRow += rowPos.Extent * verticalPosInCell;

            if (rowPosition != 0)
                offsetRow -= viewportRow * rowPosition;

            if (offsetRow < 0)
                offsetRow = 0;

            posOffsetFromOffset = _worksheet.GetRowPositionFromOffset((long)offsetRow);
            int indexRow = posOffsetFromOffset.Index;

            // Uses the same one-step advance as the column case when the row's end would fall
            // outside the viewport.
            if (indexRow < (int)cell.Row
                && posOffsetFromOffset.Offset + viewportRow < rowPos.End)
            {
                indexRow++;
            }

            // Do not fire the StartIndexChangedEvent until after we have updated the
            // row and column scroll regions. This is to prevent a prompt if working with
            // a worksheet that is protected for editing.
            columnScrollRegion.StartIndex = index;
            columnScrollRegion.StartIndexOutOfViewExtent = 0;

            rowScrollRegion.StartIndex = indexRow;
            rowScrollRegion.StartIndexOutOfViewExtent = 0;
        }
        #endregion // BringIntoView

        #endregion Methods
    }
}
