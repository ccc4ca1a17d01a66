/*
 * Abstract base for one scroll axis (rows or columns) of a spreadsheet pane. It holds the visible
 * index window, the list of laid-out item positions, and a SpreadsheetScrollInfo whose Offset is
 * measured in item units. Unit-to-pixel conversion and position lookups are not computed here:
 * they come from delegate properties that the owner must set before the geometry methods run.
 * Relative pixel edges of the laid-out items are cached in two arrays, one zoomed and one
 * unzoomed. Both arrays are dropped when the scroll offset or the item list changes, and the
 * zoomed one also when ZoomLevel changes. While an item is being resized, a private copy of the
 * positions serves as ActualItemPositions, and header appearance comes from the selection ranges
 * that subclasses supply.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Responsible for scrolling of its associated scroll bar.
    /// </summary>
    [WpfWidget]
    [WFWidget]
    [WfWidgetPropertyChangeId("Infragistics.Win.UltraWinSpreadsheet.PropertyIds", "Infragistics.Win.UltraWinSpreadsheet.InternalPropertyIds")]
    internal abstract class SpreadsheetScrollRegion : PropertyChangeNotifierExtended, IWidgetInternalObject, Primitives.IScrollInfoProvider
    {
        #region Member Variables

        /// <summary>
        /// When this is null, IWidgetInternalObject.ExternalObject calls CreateExternalObject on
        /// each access without storing the result here.
        /// </summary>
        internal Infragistics.Win.UltraWinSpreadsheet.SpreadsheetScrollRegion ExternalObject;
        /// <summary>
        /// Created once in the constructor with this region as its owner and listener; a change to
        /// its "Offset" (or a general change) clears both relative-position caches in
        /// OnSubObjectPropertyChanged.
        /// </summary>
        private readonly SpreadsheetScrollInfo _scrollInfo;
        /// <summary>
        /// Inclusive bounds of the visible item window; selection, range and lookup methods compare
        /// item indexes against StartIndex and EndIndex as closed bounds.
        /// </summary>
        private int _startIndex;
        private int _endIndex;
        /// <summary>
        /// Only read through PreferredExtentResolved, which subtracts _reservedExtent and floors
        /// the result at zero.
        /// </summary>
        private double _preferredExtent;
        private double _reservedExtent;
        /// <summary>
        /// Visible length in zoomed pixels; GetItemsThatWouldFit divides it by ZoomLevel before
        /// converting it to item units.
        /// </summary>
        private double _actualExtent;
        private bool _isFrozen;
        /// <summary>
        /// A positive value marks the item at EndIndex as only partly visible; GetItemRange then
        /// drops it when asked to ignore partial items.
        /// </summary>
        private double _endIndexOutOfViewExtent;
        /// <summary>
        /// The same as _endIndexOutOfViewExtent, but for the item at StartIndex.
        /// </summary>
        private double _startIndexOutOfViewExtent;
        /// <summary>
        /// Starts at 1 and raises PixelSizeX on change; nothing in this class reads it.
        /// </summary>
        private double _pixelSizeX = 1;
        private double _pixelSizeY = 1;

        /// <summary>
        /// Laid-out positions, expected in ascending Index order: the binary search in
        /// GetRelativeOffset and the gap checks in IsNextItemHidden and IsPreviousItemHidden depend
        /// on that order. The instance is fixed for the object's lifetime, and only its contents
        /// change.
        /// </summary>
        private readonly ObservableCollectionExtended<WorksheetItemPosition> _itemPositions;
        /// <summary>
        /// The same instance as _itemPositions, except while ItemBeingResized has a value; then it
        /// is a separate copy with its own listener.
        /// </summary>
        private ObservableCollectionExtended<WorksheetItemPosition> _actualItemPositions;
        private PageStartScrollCache _currentScrollPageCache;
        private PageStartScrollCache _maxScrollPageCache;
        private SpreadsheetPaneRowColumnSizingMode _sizingMode;
        /// <summary>
        /// Delegates supplied by the owner. None of them is null-checked, so each must be set
        /// before the methods that call it.
        /// </summary>
        private Func<long, double> _convertItemUnitsToPixels;
        private Func<double, long> _convertPixelsToItemUnits;
        private Func<int, WorksheetItemPosition> _getItemPosition;
        private Func<long, WorksheetItemPosition> _getItemPositionFromOffset;
        private Func<int, long, IList<WorksheetItemPosition>> _getVisibleItemPositions;
        /// <summary>
        /// Starts at 0. It is a divisor in GetItemsThatWouldFit and a multiplier for the zoomed
        /// caches, so it needs a positive value before either is used.
        /// </summary>
        private double _zoomLevel;
        private double _dpiY;
        private double _dpiX;
        private Func<int, string> _getHeaderText;
        private IWorkbookFont _headerFont;
        private SpreadsheetSelection _activeSelection;
        private SpreadsheetScrollRegion _adjacentRowColumn;
        private ISpreadsheetPaneOwner _sheetPaneOwner;
        /// <summary>
        /// Highest item index on this axis. Indexes above it yield no fitting items, and it decides
        /// whether the last laid-out item is followed by hidden ones.
        /// </summary>
        private int _maxItemIndex;
        private int _maxItemExtent;
        private ISpreadsheetResourceProvider _resourceProvider;
        private bool _areHeadersVisible = true;

        /// <summary>
        /// Null when no header is hot-tracked; GetHeaderState compares each index against it.
        /// </summary>
        private int? _hotTrackedIndex;
        /// <summary>
        /// Cached edges of _itemPositions relative to the scroll offset, with count + 1 entries;
        /// the adjusted array is multiplied by ZoomLevel. Null means the array must be recomputed.
        /// </summary>
        private double[] _relativeItemPositionsAdjusted;
        private double[] _relativeItemPositionsUnadjusted;
        /// <summary>
        /// Non-null while an item is being resized; setting it swaps ActualItemPositions to a copy
        /// of ItemPositions.
        /// </summary>
        private int? _itemBeingResized;
        private double _itemBeingResizedRelativeEdge;
        /// <summary>
        /// Indexes of the nearest visible items just outside the laid-out list. Only the end checks
        /// of IsPreviousItemHidden and IsNextItemHidden use them.
        /// </summary>
        private int? _previousVisibleItemIndex;
        private int? _nextVisibleItemIndex;
        /// <summary>
        /// When this is None, HasSelection and IsSelected return false whatever the selection
        /// ranges say.
        /// </summary>
        private WorksheetProtectedSelectionMode _selectionMode;
        private double _maxScrollRangeExtent;
        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetScrollRegion"/> class.
        /// </summary>
        protected SpreadsheetScrollRegion()
        {
            // The helper assigns the new scroll info to the readonly field through ref, which is
            // allowed only inside the constructor. It also ties this object to the scroll info so
            // its property changes reach OnSubObjectPropertyChanged.
            PropertyChangeListenerList.ManageListenerHelper<SpreadsheetScrollInfo>(ref this._scrollInfo, new SpreadsheetScrollInfo(this), this, false);

            // The main positions list is hooked up the same way; its collection changes ("Add",
            // "Reset" and so on) arrive in OnSubObjectPropertyChanged.
            PropertyChangeListenerList.ManageListenerHelper<ObservableCollectionExtended<WorksheetItemPosition>>(ref this._itemPositions, new ObservableCollectionExtended<WorksheetItemPosition>(false, false), this, false);
            // The value equals ItemPositions, so the ActualItemPositions setter adds no second
            // listener and only raises its change notification.
            this.ActualItemPositions = this._itemPositions;
        }

        #endregion //Constructor

        #region Base class overrides

        /// <summary>
        /// Invalidates the relative-position caches whenever their inputs change, then always
        /// passes the notification on to the base class.
        /// </summary>
        internal override void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            // A null property name is handled like "", meaning a general change of the sender.
            switch (property ?? "")
            {
                case "":
                case "Offset":
                    if (sender == this._scrollInfo)
                    {
                        // Both arrays are measured from the scroll offset, so both become stale
                        // together. Changes from other senders with these names are ignored here.
                        this._relativeItemPositionsAdjusted = this._relativeItemPositionsUnadjusted = null;
                    }
                    break;

                case "Add":
                case "Remove":
                case "Replace":
                case "Move":
                case "Reset":
                    // Only the main list invalidates the caches. A separate ActualItemPositions
                    // copy is never cached, so its changes need no invalidation.
                    if (sender == this._itemPositions)
                    {
                        this._relativeItemPositionsAdjusted = this._relativeItemPositionsUnadjusted = null;
                    }
                    break;
            }

            base.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        #endregion //Base class overrides

        #region Public Properties

        #region ActualExtent

        /// <summary>
        /// Sets/gets value for the ActualExtent property.
        /// </summary>
        public double ActualExtent
        {
            get { return this._actualExtent; }
            internal set
            {
                // Like the other notifying setters here, it raises a change notification only when
                // the value actually differs.
                if (this._actualExtent != value)
                {
                    this._actualExtent = value;
                    this.OnPropertyChanged("ActualExtent");
                }
            }
        }
        #endregion //ActualExtent

        #region EndIndex

        /// <summary>
        /// Sets/gets value for the EndIndex property.
        /// </summary>
        public int EndIndex
        {
            get { return this._endIndex; }
            internal set
            {
                if (this._endIndex != value)
                {
                    this._endIndex = value;
                    this.OnPropertyChanged("EndIndex");
                }
            }
        }
        #endregion //EndIndex	
        
        #region IsFrozen

        /// <summary>
        /// Sets/gets value for the IsFrozen property.
        /// </summary>
        public bool IsFrozen
        {
            get { return this._isFrozen; }
            internal set
            {
                if (this._isFrozen != value)
                {
                    this._isFrozen = value;
                    this.OnPropertyChanged("IsFrozen");
                }
            }
        }
        #endregion //IsFrozen	

        #region StartIndex

        /// <summary>
        /// Sets/gets value for the StartIndex property.
        /// </summary>
        public int StartIndex
        {
            get { return this._startIndex; }
            internal set
            {
                if (this._startIndex != value)
                {
                    this._startIndex = value;
                    this.OnPropertyChanged("StartIndex");
                }
            }
        }
        #endregion //StartIndex	

        #endregion //Public Properties

        #region Internal Properties

        #region ActiveSelection

        /// <summary>
        /// Sets/gets value for the ActiveSelection property.
        /// </summary>
        internal SpreadsheetSelection ActiveSelection
        {
            get { return this._activeSelection; }
            set
            {
                if (value != this._activeSelection)
                {
                    var oldValue = this._activeSelection;
                    // The field is assigned through ManageListenerHelper rather than directly, in
                    // the same way as the constructor's sub-objects.
                    PropertyChangeListenerList.ManageListenerHelper(ref this._activeSelection, value, this, true);
                    this.OnPropertyChanged("ActiveSelection");
                }
            }
        }
        #endregion //ActiveSelection	

        #region ActualItemPositions

        internal ObservableCollectionExtended<WorksheetItemPosition> ActualItemPositions
        {
            get
            {
                return this._actualItemPositions;
            }
            // Listeners are added and removed only for a collection other than ItemPositions,
            // because the main list keeps its constructor listener for the whole lifetime.
            private set
            {
                if (this._actualItemPositions != value)
                {
                    // The outgoing separate copy is detached before the field is replaced, so its
                    // later changes no longer reach this object.
                    if (this._actualItemPositions != this.ItemPositions && this._actualItemPositions != null)
                        SpreadsheetUtilities.RemoveListener(this._actualItemPositions, this);

                    this._actualItemPositions = value;

                    if (value != null && value != this.ItemPositions)
                        SpreadsheetUtilities.AddListener(this._actualItemPositions, this, true);

                    this.OnPropertyChanged("ActualItemPositions");
                }
            }
        }
        #endregion //ActualItemPositions

        #region AdjacentRowColumn

        internal SpreadsheetScrollRegion AdjacentRowColumn
        {
            get
            {
                return this._adjacentRowColumn;
            }
            set
            {
                if (this._adjacentRowColumn != value)
                {
                    this._adjacentRowColumn = value;
                    this.OnPropertyChanged("AdjacentRowColumn");
                }
            }
        }
        #endregion //AdjacentRowColumn

        #region AreHeadersVisible

        internal bool AreHeadersVisible
        {
            get
            {
                return this._areHeadersVisible;
            }
            set
            {
                if (this._areHeadersVisible != value)
                {
                    this._areHeadersVisible = value;
                    this.OnPropertyChanged("AreHeadersVisible");
                }
            }
        }
        #endregion //AreHeadersVisible

        #region CachedScrollMidpoint

        internal double CachedScrollMidpoint { get; set; } 

        #endregion //CachedScrollMidpoint

        #region CachedScrollMidpointExtent

        internal double CachedScrollMidpointExtent { get; set; }

        #endregion //CachedScrollMidpointExtent

        #region ConvertItemUnitsToPixels

        /// <summary>
        /// Set without change notification or cache invalidation. Cached relative positions
        /// computed with an earlier converter stay in use until the offset, the item list or (for
        /// the zoomed array) the zoom changes.
        /// </summary>
        internal Func<long, double> ConvertItemUnitsToPixels
        {
            get
            {
                return this._convertItemUnitsToPixels;
            }
            set
            {
                this._convertItemUnitsToPixels = value;
            }
        }
        #endregion //ConvertItemUnitsToPixels

        #region ConvertPixelsToItemUnits

        internal Func<double, long> ConvertPixelsToItemUnits
        {
            get
            {
                return this._convertPixelsToItemUnits;
            }
            set
            {
                this._convertPixelsToItemUnits = value;
            }
        }
        #endregion //ConvertPixelsToItemUnits

        #region CurrentScrollPageCache

        internal PageStartScrollCache CurrentScrollPageCache
        {
            get
            {
                return this._currentScrollPageCache;
            }
            set
            {
                if (this._currentScrollPageCache != value)
                {
                    this._currentScrollPageCache = value;
                    this.OnPropertyChanged("CurrentScrollPageCache");
                }
            }
        }
        #endregion //CurrentScrollPageCache

        #region DpiX

        internal double DpiX
        {
            get
            {
                return this._dpiX;
            }
            set
            {
                if (this._dpiX != value)
                {
                    this._dpiX = value;
                    this.OnPropertyChanged("DpiX");
                }
            }
        }
        #endregion //DpiX

        #region DpiY

        internal double DpiY
        {
            get
            {
                return this._dpiY;
            }
            set
            {
                if (this._dpiY != value)
                {
                    this._dpiY = value;
                    this.OnPropertyChanged("DpiY");
                }
            }
        }
        #endregion //DpiY

        #region EndIndexOutOfViewExtent

        /// <summary>
        /// A plain field setter with no notification; GetItemRange reads the value directly on each
        /// call.
        /// </summary>
        internal double EndIndexOutOfViewExtent
        {
            get
            {
                return this._endIndexOutOfViewExtent;
            }
            set
            {
                this._endIndexOutOfViewExtent = value;
            }
        }
        #endregion //EndIndexOutOfViewExtent

        #region GetHeaderText

        internal Func<int, string> GetHeaderText
        {
            get { return this._getHeaderText; }
            set
            {
                if (this._getHeaderText != value)
                {
                    this._getHeaderText = value;
                    this.OnPropertyChanged("GetHeaderText");
                }
            }
        }
        #endregion //GetHeaderText

        #region GetItemPosition

        /// <summary>
        /// GetRelativeOffset(int, ...) falls back to this lookup for item indexes outside the
        /// laid-out list, or when that list is empty.
        /// </summary>
        internal Func<int, WorksheetItemPosition> GetItemPosition
        {
            get
            {
                return this._getItemPosition;
            }
            set
            {
                this._getItemPosition = value;
            }
        }
        #endregion //GetItemPosition

        #region GetItemPositionFromOffset

        /// <summary>
        /// TryGetItemFromRelativeOffset calls this with an absolute offset in item units and checks
        /// whether the returned position covers it.
        /// </summary>
        internal Func<long, WorksheetItemPosition> GetItemPositionFromOffset
        {
            get
            {
                return this._getItemPositionFromOffset;
            }
            set
            {
                this._getItemPositionFromOffset = value;
            }
        }
        #endregion //GetItemPositionFromOffset	

        #region GetVisibleItemPositions

        /// <summary>
        /// GetItemsThatWouldFit calls this with a start index and an available length in item
        /// units.
        /// </summary>
        internal Func<int, long, IList<WorksheetItemPosition>> GetVisibleItemPositions
        {
            get
            {
                return this._getVisibleItemPositions;
            }
            set
            {
                this._getVisibleItemPositions = value;
            }
        }
        #endregion //GetVisibleItemPositions	

        #region HeaderFont

        internal IWorkbookFont HeaderFont
        {
            get
            {
                return this._headerFont;
            }
            set
            {
                if (this._headerFont != value)
                {
                    this._headerFont = value;
                    this.OnPropertyChanged("HeaderFont");
                }
            }
        }
        #endregion //HeaderFont	

        #region HotTrackedIndex

        /// <summary>
        /// Read by GetHeaderState; setting it only raises a notification, so any header redraw is
        /// left to listeners.
        /// </summary>
        internal int? HotTrackedIndex
        {
            get
            {
                return this._hotTrackedIndex;
            }
            set
            {
                if (this._hotTrackedIndex != value)
                {
                    this._hotTrackedIndex = value;
                    this.OnPropertyChanged("HotTrackedIndex");
                }
            }
        }
        #endregion //HotTrackedIndex

        #region ItemBeingResized

        internal int? ItemBeingResized
        {
            get
            {
                return this._itemBeingResized;
            }
            // Setting a value copies the current ItemPositions into a new collection and makes
            // that copy ActualItemPositions, so resize edits leave the main list untouched.
            // Clearing it restores the main list. Changing from one non-null index to another
            // builds a fresh copy. The ActualItemPositions notification is raised before
            // ItemBeingResized.
            set
            {
                if (this._itemBeingResized != value)
                {
                    this._itemBeingResized = value;
                    if (!this._itemBeingResized.HasValue)
                    {
                        this.ActualItemPositions = this.ItemPositions;
                    }
                    else
                    {
                        var actualItemPositions = new ObservableCollectionExtended<WorksheetItemPosition>();
                        actualItemPositions.ReInitialize(this.ItemPositions);
                        this.ActualItemPositions = actualItemPositions;
                    }
                    this.OnPropertyChanged("ItemBeingResized");
                }
            }
        }
        #endregion //ItemBeingResized

        #region ItemBeingResizedRelativeEdge

        internal double ItemBeingResizedRelativeEdge
        {
            get
            {
                return this._itemBeingResizedRelativeEdge;
            }
            set
            {
                if (this._itemBeingResizedRelativeEdge != value)
                {
                    this._itemBeingResizedRelativeEdge = value;
                    this.OnPropertyChanged("ItemBeingResizedRelativeEdge");
                }
            }
        }
        #endregion //ItemBeingResizedRelativeEdge

        #region ItemPositions

        /// <summary>
        /// Read-only; callers change the contents of this same instance rather than replacing it.
        /// </summary>
        internal ObservableCollectionExtended<WorksheetItemPosition> ItemPositions
        {
            get
            {
                return this._itemPositions;
            }
        }
        #endregion //ItemPositions	

        #region MaxItemExtent

        internal int MaxItemExtent
        {
            get { return this._maxItemExtent; }
            set
            {
                if (this._maxItemExtent != value)
                {
                    this._maxItemExtent = value;
                    this.OnPropertyChanged("MaxItemExtent");
                }
            }
        }
        #endregion //MaxItemExtent

        #region MaxScrollRangeExtent

        internal double MaxScrollRangeExtent
        {
            get { return this._maxScrollRangeExtent; }
            set
            {
                if (this._maxScrollRangeExtent != value)
                {
                    this._maxScrollRangeExtent = value;
                    this.OnPropertyChanged("MaxScrollRangeExtent");
                }
            }
        }
        #endregion //MaxScrollRangeExtent

        #region MaxItemIndex

        /// <summary>
        /// Upper bound for GetItemsThatWouldFit and the reference for IsNextItemHidden when
        /// NextVisibleItemIndex is null.
        /// </summary>
        internal int MaxItemIndex
        {
            get
            {
                return this._maxItemIndex;
            }
            set
            {
                if (this._maxItemIndex != value)
                {
                    this._maxItemIndex = value;
                    this.OnPropertyChanged("MaxItemIndex");
                }
            }
        }
        #endregion //MaxItemIndex

        #region MaxScrollPageCache

        internal PageStartScrollCache MaxScrollPageCache
        {
            get
            {
                return this._maxScrollPageCache;
            }
            set
            {
                if (this._maxScrollPageCache != value)
                {
                    this._maxScrollPageCache = value;
                    this.OnPropertyChanged("MaxScrollPageCache");
                }
            }
        }
        #endregion //MaxScrollPageCache

        #region NextVisibleItemIndex

        internal int? NextVisibleItemIndex
        {
            get
            {
                return this._nextVisibleItemIndex;
            }
            set
            {
                if (this._nextVisibleItemIndex != value)
                {
                    this._nextVisibleItemIndex = value;
                    this.OnPropertyChanged("NextVisibleItemIndex");
                }
            }
        }
        #endregion //NextVisibleItemIndex

        #region PixelSizeX

        internal double PixelSizeX
        {
            get
            {
                return this._pixelSizeX;
            }
            set
            {
                if (this._pixelSizeX != value)
                {
                    this._pixelSizeX = value;
                    this.OnPropertyChanged("PixelSizeX");
                }
            }
        }
        #endregion //PixelSizeX

        #region PixelSizeY

        internal double PixelSizeY
        {
            get
            {
                return this._pixelSizeY;
            }
            set
            {
                if (this._pixelSizeY != value)
                {
                    this._pixelSizeY = value;
                    this.OnPropertyChanged("PixelSizeY");
                }
            }
        }
        #endregion //PixelSizeY	
        
        #region PreferredExtent

        internal double PreferredExtent
        {
            get
            {
                return this._preferredExtent;
            }
            // PreferredExtentResolved is derived from this value, so its notification is raised as
            // well.
            set
            {
                if (this._preferredExtent != value)
                {
                    this._preferredExtent = value;
                    this.OnPropertyChanged("PreferredExtent");
                    this.OnPropertyChanged("PreferredExtentResolved");
                }
            }
        }
        #endregion //PreferredExtent	
    
        #region PreferredExtentResolved

        /// <summary>
        /// Example: preferred 100 and reserved 30 give 70; preferred 100 and reserved 120 give 0
        /// rather than -20.
        /// </summary>
        internal double PreferredExtentResolved
        {
            get
            {
                return Math.Max(this._preferredExtent - this._reservedExtent, 0);
            }
        }
        #endregion //PreferredExtentResolved	

        #region PreviousVisibleItemIndex

        internal int? PreviousVisibleItemIndex
        {
            get
            {
                return this._previousVisibleItemIndex;
            }
            set
            {
                if (this._previousVisibleItemIndex != value)
                {
                    this._previousVisibleItemIndex = value;
                    this.OnPropertyChanged("PreviousVisibleItemIndex");
                }
            }
        }
        #endregion //PreviousVisibleItemIndex

        #region ReservedExtent

        internal double ReservedExtent
        {
            get
            {
                return this._reservedExtent;
            }
            // Also affects PreferredExtentResolved, so both notifications are raised.
            set
            {
                if (this._reservedExtent != value)
                {
                    this._reservedExtent = value;
                    this.OnPropertyChanged("ReservedExtent");
                    this.OnPropertyChanged("PreferredExtentResolved");
                }
            }
        }
        #endregion //ReservedExtent	

        #region ResourceProvider

        internal ISpreadsheetResourceProvider ResourceProvider
        {
            get
            {
                return this._resourceProvider;
            }
            set
            {
                if (this._resourceProvider != value)
                {
                    var oldValue = this._resourceProvider;
                    PropertyChangeListenerList.ManageListenerHelper(ref this._resourceProvider, value, this, true);
                    this.OnPropertyChanged("ResourceProvider");
                }
            }
        }
        #endregion //ResourceProvider

        #region ScrollInfo

        /// <summary>
        /// Gets the scroll info.
        /// </summary>
        internal SpreadsheetScrollInfo ScrollInfo
        {
            // The same instance for the object's lifetime; the explicit
            // IScrollInfoProvider.ScrollInfo returns it too.
            get { return this._scrollInfo; }
        } 
        #endregion //ScrollInfo

        #region SelectionMode

        internal WorksheetProtectedSelectionMode SelectionMode
        {
            get
            {
                return this._selectionMode;
            }
            set
            {
                if (this._selectionMode != value)
                {
                    this._selectionMode = value;
                    this.OnPropertyChanged("SelectionMode");
                }
            }
        }
        #endregion //SelectionMode	

        #region SetItemExtent

        internal Action<int, int> SetItemExtent
        {
            get;
            set;
        }
        #endregion //SetItemExtent	

        #region SetItemExtentForMany

        internal Action<int, IntRange[]> SetItemExtentForMany
        {
            get;
            set;
        }
        #endregion //SetItemExtentForMany	

        #region SetItemExtentForAll

        internal Action<int> SetItemExtentForAll
        {
            get;
            set;
        }
        #endregion //SetItemExtentForAll		

        #region SheetPaneOwner

        /// <summary>
        /// A plain field with no notification; nothing in this class reads it.
        /// </summary>
        internal ISpreadsheetPaneOwner SheetPaneOwner
        {
            get
            {
                return this._sheetPaneOwner;
            }
            set
            {
                this._sheetPaneOwner = value;
            }
        }
        #endregion //SheetPaneOwner

        #region SizingMode

        internal SpreadsheetPaneRowColumnSizingMode SizingMode
        {
            get
            {
                return this._sizingMode;
            }
            set
            {
                if (this._sizingMode != value)
                {
                    this._sizingMode = value;
                    this.OnPropertyChanged("SizingMode");
                }
            }
        }
        #endregion //SizingMode

        #region StartIndexOutOfViewExtent

        /// <summary>
        /// A plain field with no notification, paired with EndIndexOutOfViewExtent for
        /// GetItemRange.
        /// </summary>
        internal double StartIndexOutOfViewExtent
        {
            get
            {
                return this._startIndexOutOfViewExtent;
            }
            set
            {
                this._startIndexOutOfViewExtent = value;
            }
        }
        #endregion //StartIndexOutOfViewExtent

        #region ZoomLevel

        internal double ZoomLevel
        {
            get
            {
                return this._zoomLevel;
            }
            // Only the zoomed cache is cleared. The unzoomed array does not depend on zoom and
            // stays valid.
            set
            {
                if (value != this._zoomLevel)
                {
                    this._zoomLevel = value;
                    this._relativeItemPositionsAdjusted = null;
                    this.OnPropertyChanged("ZoomLevel");
                }
            }
        }
        #endregion //ZoomLevel

        #endregion //Internal Properties

        #region Private Methods

        #region ContainsIndex

        /// <summary>
        /// Binary search over ranges that must be sorted ascending and must not overlap. The
        /// comparer returns 0 when Start &lt;= i &lt;= End, 1 when the range lies after i, and -1
        /// when it lies before. Example: ranges [2-4],[8-9] find index 3 but not 6, which gives a
        /// negative result. Null or empty input returns false.
        /// </summary>
        private static bool ContainsIndex(int index, IList<IntRange> sortedRanges)
        {
            if (sortedRanges != null && sortedRanges.Count > 0)
            {
                Func<IntRange, int, int> compar = (IntRange r, int i) => r.End >= i
                    ? r.Start > i
                        ? 1
                        : 0
                    : -1;

                var guessStart = CoreUtilities.BinarySearch(sortedRanges, compar, index);
                return guessStart >= 0;
            }
            return false;
        }
        #endregion //ContainsIndex	

        #endregion //Private Methods

        #region Internal Methods
        internal abstract Infragistics.Win.UltraWinSpreadsheet.SpreadsheetScrollRegion CreateExternalObject();
        /// <summary>
        /// The result is not stored in ExternalObject, so each access while the field is null
        /// creates a new external object.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return ExternalObject ?? CreateExternalObject(); } }
        /// <summary>
        /// Tells subclasses apart as the row axis or the column axis.
        /// </summary>
        internal abstract bool IsRowHeader { get; }

        #region GetHeaderState
        /// <summary>
        /// Priority order: a fully selected index gives IsSelected, or IsHotTrackedSelected when
        /// hot. A partly selected index gives HasCellsWithSelection unless hot, in which case hot
        /// tracking wins and IsHotTracked is returned. Any other hot index gives IsHotTracked, and
        /// everything else gives Normal.
        /// </summary>
        internal SpreadsheetHeaderState GetHeaderState(int index)
        {
            // The lifted comparison is false when no index is hot-tracked.
            bool isHotTracked =
                index == this._hotTrackedIndex &&
                this._hotTrackedIndex.HasValue;

            // The cheap window check runs first; only then does HasSelection binary-search the
            // ranges for this index.
            if (this.HasAnyVisibleSelection() && this.HasSelection(index))
            {
                if (this.IsSelected(index))
                    return isHotTracked
                        ? SpreadsheetHeaderState.IsHotTrackedSelected
                        : SpreadsheetHeaderState.IsSelected;

                if (!isHotTracked)
                    return SpreadsheetHeaderState.HasCellsWithSelection;
            }

            if (isHotTracked)
                return SpreadsheetHeaderState.IsHotTracked;

            return SpreadsheetHeaderState.Normal;
        }
        #endregion //GetHeaderState

        #region GetItemFromRelativeOffset
        /// <summary>
        /// The success flag is discarded, so the position from GetItemPositionFromOffset is
        /// returned even when the offset lies outside it.
        /// </summary>
        internal WorksheetItemPosition GetItemFromRelativeOffset(double relativeOffset)
        {
            WorksheetItemPosition position;
            this.TryGetItemFromRelativeOffset(relativeOffset, out position);
            return position;
        }
        #endregion //GetItemFromRelativeOffset

        #region GetItemPositionIndexFromActualIndex
        /// <summary>
        /// A linear scan of the laid-out list. It returns -1 when the index is outside the visible
        /// window, or inside it but not laid out (a hidden item).
        /// </summary>
        internal int GetItemPositionIndexFromActualIndex(int itemIndex)
        {
            if (itemIndex >= this.StartIndex &&
                itemIndex <= this.EndIndex)
            {
                for (int i = 0, count = this._itemPositions.Count; i < count; ++i)
                {
                    if (this._itemPositions[i].Index == itemIndex)
                        return i;
                }
            }
            
            return -1;
        }
        #endregion //GetItemPositionIndexFromActualIndex

        #region GetItemRange
        /// <summary>
        /// Trims partly visible items at each end but never below one item. Example: 5..10 with
        /// both ends partial gives 6..9. 5..6 with both partial: the end drops to 5, then start
        /// &lt; end fails, so the result is 5..5.
        /// </summary>
        internal IntRange GetItemRange(bool ignorePartiallyVisible)
        {
            int start = this.StartIndex;
            int end = this.EndIndex;
            if (ignorePartiallyVisible)
            {
                if (this.EndIndexOutOfViewExtent > 0 && end > start)
                    --end;

                if (this.StartIndexOutOfViewExtent > 0 && start < end)
                    ++start;
            }


            return new IntRange(start, end);
        }
        #endregion //GetItemRange

        #region GetItemsThatWouldFit

        /// <summary>
        /// Returns an empty array past MaxItemIndex. Otherwise ActualExtent is unzoomed (400 at
        /// zoom 2 gives 200 pixels), converted to item units, and passed to the visible-positions
        /// delegate.
        /// </summary>
        internal IList<WorksheetItemPosition> GetItemsThatWouldFit(int startIndex)
        {
            if (startIndex > this.MaxItemIndex)
                return new WorksheetItemPosition[0];

            double extent = this.ActualExtent / this.ZoomLevel;
            long extentInItemUnits = this.ConvertPixelsToItemUnits(extent);
            return this._getVisibleItemPositions(startIndex, extentInItemUnits);
        }

        #endregion //GetItemsThatWouldFit

        #region GetPixelScrollOffset
        /// <summary>
        /// Returns the distance between the edge of the pane and the first visible item in pixels.
        /// </summary>
        /// <returns>The distance between the edge of the pane and the first visible item in pixels.</returns>
        internal double GetPixelScrollOffset()
        {
            // The scroll offset is rounded half away from zero to whole item units first (12.5
            // becomes 13) and then converted. The result does not include zoom.
            return this.ConvertItemUnitsToPixels((long)MathUtilities.MidpointRoundingAwayFromZero(this._scrollInfo.Offset));
        }
        #endregion //GetPixelScrollOffset

        #region GetRelativeItemPositions
        /// <summary>
        /// Returns item edges relative to the scroll offset. Entry i is the near edge of item i,
        /// and the final entry is the far edge of the last item, so there are count + 1 entries; an
        /// empty list gives an empty array. Example: items at 0 (extent 20) and 20 (extent 30),
        /// offset 0, identity converter, zoom 2 give [0, 40, 100]. The cached array itself is
        /// returned, so callers must not modify it.
        /// </summary>
        internal double[] GetRelativeItemPositions(bool adjustForZoom, bool useActualItemPositions = false)
        {
            ObservableCollectionExtended<WorksheetItemPosition> itemPositions = useActualItemPositions ? this._actualItemPositions : this._itemPositions;

            double[] relativeItemPositions = adjustForZoom ? this._relativeItemPositionsAdjusted : this._relativeItemPositionsUnadjusted;

            // A separate resize copy is never served from or stored in the cache. When
            // ActualItemPositions is the main list, the cache is still used.
            if (!object.ReferenceEquals(itemPositions, this._itemPositions))
                relativeItemPositions = null;

            if (relativeItemPositions == null)
            {
                int length = itemPositions.Count;
                if (length == 0)
                {
                    // The empty result is not cached, so an empty list is re-evaluated on every
                    // call.
                    relativeItemPositions = new double[0];

                }
                else
                {
                    double zoomLevel = adjustForZoom ? this.ZoomLevel : 1;
                    relativeItemPositions = new double[length + 1];
                    for (int i = 0; i < length; ++i)
                    {
                        relativeItemPositions[i] = this.GetRelativeOffset(itemPositions[i], true) * zoomLevel;
                    }

                    relativeItemPositions[length] = this.GetRelativeOffset(itemPositions[length - 1], false) * zoomLevel;

                    if (object.ReferenceEquals(itemPositions, this._itemPositions))
                    {
                        if (adjustForZoom)
                            this._relativeItemPositionsAdjusted = relativeItemPositions;
                        else
                            this._relativeItemPositionsUnadjusted = relativeItemPositions;
                    }
                }
            }

            return relativeItemPositions;
        }
        #endregion //GetRelativeItemPositions

        #region GetRelativeOffset
        /// <summary>
        /// The near edge is the item's Offset and the far edge is Offset + Extent. When relative,
        /// the rounded scroll offset is subtracted before conversion. Example: offset 100, extent
        /// 20, scroll 30.4: the far edge is 120 - 30 = 90 units, then converted to pixels without
        /// zoom.
        /// </summary>
        internal double GetRelativeOffset(WorksheetItemPosition pos, bool near, bool isRelative = true)
        {
            long offset = pos.Offset;
            if (!near)
                offset += pos.Extent;

            if (isRelative)
                offset -= (long)MathUtilities.MidpointRoundingAwayFromZero(this._scrollInfo.Offset);

            return this.ConvertItemUnitsToPixels(offset);
        }

        /// <summary>
        /// Inside the laid-out span, binary-searches by Index, which requires ascending order. A
        /// hidden index falls between entries, so the insertion point names the next laid-out item,
        /// and its near edge marks where the hidden item sits. Example: laid-out 3, 4, 7; asking
        /// for 5 returns the near edge of 7 even when near is false.
        /// </summary>
        internal double GetRelativeOffset(int itemIndex, bool near, bool isRelative = true)
        {
            WorksheetItemPosition position;
            int count = this.ItemPositions.Count;
            var itemPositions = this.ItemPositions;
            // Outside the laid-out indexes, or with an empty list, the owner-supplied
            // GetItemPosition lookup is used instead.
            if (count == 0 || itemIndex < itemPositions[0].Index || itemIndex > itemPositions[count - 1].Index)
                position = this.GetItemPosition(itemIndex);
            else
            {
                int index = CoreUtilities.BinarySearch<WorksheetItemPosition, int>(itemPositions, (item, idx) => item.Index.CompareTo(idx), itemIndex);

                if (index < 0)
                {
                    near = true;
                    index = ~index;
                }

                position = itemPositions[index];
            }


            return this.GetRelativeOffset(position, near, isRelative);
        }

        /// <summary>
        /// Interpolates linearly between the item's near and far edges, clamped to them at 0 and
        /// 100. Example: near 10, far 30 and 25 percent give 10 + 20 * 0.25 = 15.
        /// </summary>
        internal double GetRelativeOffset(int itemIndex, double percentOffset)
        {
            if (percentOffset <= 0)
                return this.GetRelativeOffset(itemIndex, true, true);
            else if (percentOffset >= 100)
                return this.GetRelativeOffset(itemIndex, false, true);

            var start = this.GetRelativeOffset(itemIndex, true, true);
            var end = this.GetRelativeOffset(itemIndex, false, true);
            return start + (end - start) * (percentOffset / 100.0);
        }
        #endregion //GetRelativeOffset

        #region GetStartingItemPositionIndexFromActualIndex
        /// <summary>
        /// Returns the list index of the first laid-out item whose Index lies in
        /// startIndex..endIndex. It returns -1 when that range misses the visible window or when
        /// every item in it is hidden. The scan stops at the first Index &gt;= startIndex, which
        /// relies on ascending order.
        /// </summary>
        internal int GetStartingItemPositionIndexFromActualIndex(int startIndex, int endIndex)
        {
            if (endIndex >= this.StartIndex &&
                startIndex <= this.EndIndex)
            {
                for (int i = 0, count = this._itemPositions.Count; i < count; ++i)
                {
                    int index = this._itemPositions[i].Index;
                    if (startIndex <= index)
                    {
                        if (index > endIndex)
                            return -1;

                        return i;
                    }
                }
            }

            return -1;
        }
        #endregion //GetStartingItemPositionIndexFromActualIndex

        #region HasAnyVisibleSelection
        /// <summary>
        /// A coarse check: only the first range's start and the last range's end are compared with
        /// the window, so gaps between ranges are not examined. GetHeaderState follows it with the
        /// exact per-index test. SelectionMode is not consulted here.
        /// </summary>
        internal bool HasAnyVisibleSelection()
        {
            IList<IntRange> rangesWithSelection = this.GetItemsWithSelection();
            if (rangesWithSelection != null && rangesWithSelection.Count > 0)
            {
                IntRange firstRange = rangesWithSelection[0];
                IntRange lastRange = rangesWithSelection[rangesWithSelection.Count - 1];
                return firstRange.Start <= this.EndIndex && !(lastRange.End < this.StartIndex);
            }

            return false;
        }
        #endregion //HasAnyVisibleSelection

        #region HasSelection
        /// <summary>
        /// SelectionMode None short-circuits before the abstract range list is even requested.
        /// </summary>
        internal bool HasSelection(int index)
        {
            if (this.SelectionMode == WorksheetProtectedSelectionMode.None)
                return false;

            IList<IntRange> itemsWithSelection = this.GetItemsWithSelection();
            return ContainsIndex(index, itemsWithSelection);
        }
        #endregion //HasSelection

        /// <summary>
        /// Both lists are searched by ContainsIndex, so subclasses must return ranges sorted
        /// ascending and non-overlapping; null is treated as having no selection.
        /// </summary>
        internal abstract IList<IntRange> GetFullySelectedItems();
        internal abstract IList<IntRange> GetItemsWithSelection();

        #region IsNextItemHidden
        /// <summary>
        /// A gap of more than 1 between adjacent laid-out indexes means hidden items lie in
        /// between. Example: indexes 3, 4, 7 give true at list index 1. For the last entry, the gap
        /// to NextVisibleItemIndex decides, or, when that is null, whether the last index falls
        /// short of MaxItemIndex. An index at or past the count returns false.
        /// </summary>
        internal bool IsNextItemHidden(int itemPositionIndex, bool useActualItemPositions = false)
        {
            ObservableCollectionExtended<WorksheetItemPosition> itemPositions = useActualItemPositions ? this._actualItemPositions : this._itemPositions;

            if (itemPositions.Count > 0 && itemPositionIndex < itemPositions.Count)
            {
                if (itemPositionIndex == itemPositions.Count - 1)
                {
                    int finalIndex = itemPositions[itemPositions.Count - 1].Index;
                    if (!this._nextVisibleItemIndex.HasValue)
                    {
                        return finalIndex != this.MaxItemIndex;
                    }
                    else
                    {
                        return this._nextVisibleItemIndex.Value - finalIndex > 1;
                    }
                }
                else
                {
                    return itemPositions[itemPositionIndex + 1].Index - itemPositions[itemPositionIndex].Index > 1;
                }
            }

            return false;
        }
        #endregion //IsNextItemHidden

        #region IsPreviousItemHidden
        /// <summary>
        /// The mirror of IsNextItemHidden. For the first entry with no known previous visible
        /// index, any start above 0 counts as hidden, since index 0 is the lowest item.
        /// </summary>
        internal bool IsPreviousItemHidden(int itemPositionIndex, bool useActualItemPositions = false)
        {
            ObservableCollectionExtended<WorksheetItemPosition> itemPositions = useActualItemPositions ? this._actualItemPositions : this._itemPositions;

            if (itemPositions.Count > 0 && itemPositionIndex < itemPositions.Count)
            {
                if (itemPositionIndex == 0)
                {
                    if (!this._previousVisibleItemIndex.HasValue)
                    {
                        return itemPositions[0].Index > 0;
                    }
                    else
                    {
                        return itemPositions[0].Index - this._previousVisibleItemIndex.Value > 1;
                    }
                }
                else
                {
                    return itemPositions[itemPositionIndex].Index - itemPositions[itemPositionIndex - 1].Index > 1;
                }
            }

            return false;
        }
        #endregion //IsPreviousItemHidden

        #region IsSelected
        /// <summary>
        /// Uses the fully selected ranges. Partly selected items are reported by HasSelection
        /// instead.
        /// </summary>
        internal bool IsSelected(int index)
        {
            if (this.SelectionMode == WorksheetProtectedSelectionMode.None)
                return false;

            IList<IntRange> fullySelectedItems = this.GetFullySelectedItems();
            return ContainsIndex(index, fullySelectedItems);
        }
        #endregion //IsSelected

        #region IsSelectedItemsSource
        /// <summary>
        /// Compares references against the lists the subclass returns right now, so a change
        /// notification from either selection list can be recognized.
        /// </summary>
        internal bool IsSelectedItemsSource(object sender)
        {
            return sender == (object)this.GetFullySelectedItems() || sender == (object)this.GetItemsWithSelection();
        }
        #endregion //IsSelectedItemsSource	

        #region TryGetItemFromRelativeOffset
        /// <summary>
        /// Adds a pixel offset to the pixel scroll position, clamps at 0, converts to item units
        /// and asks the owner for the position there. Example: a scroll of 50 pixels and a relative
        /// value of -80 clamp to 0. No zoom is removed, so relativeOffset must be in unzoomed
        /// pixels. It returns true only when the units fall within [Offset, End).
        /// </summary>
        internal bool TryGetItemFromRelativeOffset(double relativeOffset, out WorksheetItemPosition position)
        {
            double offset = this.ConvertItemUnitsToPixels((long)MathUtilities.MidpointRoundingAwayFromZero(this._scrollInfo.Offset));
            offset += relativeOffset;
            long units = this.ConvertPixelsToItemUnits(Math.Max(offset, 0));
            position = this.GetItemPositionFromOffset(units);

            return position.Offset <= units && units < position.End;
        }

        /// <summary>
        /// Exposes the same instance as the internal ScrollInfo property.
        /// </summary>
        Primitives.ScrollInfo Primitives.IScrollInfoProvider.ScrollInfo
        {
            get { return this._scrollInfo; }
        }
        #endregion //TryGetItemFromRelativeOffset

        #endregion //Internal Methods
    }
}
