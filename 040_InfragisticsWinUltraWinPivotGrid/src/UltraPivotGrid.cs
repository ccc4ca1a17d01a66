#region Using directives

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using System.Security.Permissions;
using Infragistics.Shared;
using System.Globalization;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Win.UltraWinPivotGrid.Internal;

#endregion

namespace Infragistics.Win.UltraWinPivotGrid
{
    #region UltraPivotGrid Class

    /// <summary>
    /// UltraPivotGrid is a control for presenting analytical OLAP data.
    /// </summary>
    [LicenseProvider(typeof(UltraLicenseProvider))]
    [UltraLicense("UltraPivotGrid")]
    [ToolboxBitmap(typeof(UltraPivotGrid), "ToolboxBitmaps.CLR2.UltraPivotGrid.png")]
    [LocalizedDescription("LD_UltraPivotGrid")]
    public class UltraPivotGrid : UltraControlBase,
        Infragistics.Win.Touch.IGestureConsumer,
        ISelectionManager,
        IUltraLicensedComponent
    {
        #region Private Variables
        private Infragistics.Win.UltraWinPivotGrid.Internal.ExternalDragManager externalDragManager = null;

        internal const CellHotTrackingBehavior DefaultColumnCellHotTrackingBehavior = CellHotTrackingBehavior.OneCell;
        internal const CellHotTrackingBehavior DefaultRowCellHotTrackingBehavior = CellHotTrackingBehavior.AllCells;
        internal const bool DefaultPropertyCachingEnabled = true;
        internal const SortIndicatorVisibility DefaultSortIndicatorVisibility = Infragistics.Win.UltraWinPivotGrid.SortIndicatorVisibility.MouseOverWhenNotSorted;
        internal const ColumnHeaderClickAction DefaultColumnHeaderClickAction = Infragistics.Win.UltraWinPivotGrid.ColumnHeaderClickAction.Select;
        internal const CellClickAction DefaultCellClickAction = Infragistics.Win.UltraWinPivotGrid.CellClickAction.SelectCell;
        internal const int DefaultRowHeaderIndentation_SuperCompact = 15;
        internal const bool DefaultUseServerFormat = true;

        private DefaultableBoolean gesturesEnabled = DefaultableBoolean.Default;
        private CellHotTrackingBehavior columnCellHotTrackingBehavior = DefaultColumnCellHotTrackingBehavior;
        private CellHotTrackingBehavior rowCellHotTrackingBehavior = DefaultRowCellHotTrackingBehavior;
        private bool useServerFormat = true;
        private bool propertyCachingEnabled = true;
        private bool allowColumnResize = true;
        private SortIndicatorVisibility sortIndicatorVisibility = DefaultSortIndicatorVisibility;
        private ColumnHeaderClickAction columnHeaderClickAction = DefaultColumnHeaderClickAction;
        private CellClickAction cellClickAction = DefaultCellClickAction;
        private ColumnAutoSizeFlags columnAutoSizing = ColumnAutoSizeFlags.HeaderAndCells;
        private DataSourceUpdatingEffects dataSourceUpdatingEffects = DataSourceUpdatingEffects.AppearancesAndIndicator;
        private int dataVersion = Int32.MinValue;
        private bool showToolTips = true;
        private RowHeaderSizing allowRowHeaderResize = Infragistics.Win.UltraWinPivotGrid.RowHeaderSizing.Horizontal;
        private RowHeaderAutoSizing rowHeaderAutoSizing = Infragistics.Win.UltraWinPivotGrid.RowHeaderAutoSizing.Horizontal;

        private Infragistics.Win.UltraWinPivotGrid.UIElements.UltraPivotGridUIElement controlElement;
        private AppearancesCollection appearances;
        private AppearanceHolder appearanceHolder;
        private Infragistics.Shared.SubObjectPropChangeEventHandler subObjectPropChangeHandler;
        private AsyncController async;
        private Infragistics.Win.UltraWinPivotGrid.Data.OlapDataView view;
        private Infragistics.Olap.OlapDataSource dataSource;
        private Infragistics.Win.UltraWinPivotGrid.Internal.ScrollManager scrollManager;
        private bool hasPainted;
        private Infragistics.Win.UltraWinPivotGrid.Data.PivotGridData data;
        private UltraPivotGridEventManager eventManager;
        private System.IFormatProvider formatProvider;
        private CellAppearanceSet cellAppearance;
        private PivotGridAxisItemHeaderAppearanceSet rowHeaderAppearance;
        private PivotGridAxisItemHeaderAppearanceSet columnHeaderAppearance;
        private object hotTrackContext;
        private Infragistics.Win.UltraWinPivotGrid.Internal.AxisItemCache axisItemCache;
        private Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell activeCell;
        private SortedColumnsCollection sortedColumns;
        private Selection selection;
        private FilterDropArea filterDropArea;
        private MeasureDropArea measureDropArea;
        private RowDropArea rowDropArea;
        private ColumnDropArea columnDropArea;
        private Infragistics.Win.UltraWinPivotGrid.Internal.AppearanceManager appearanceManager;
        private Infragistics.Win.UltraWinPivotGrid.Internal.Metrics metrics;
        private DropAreaAppearanceSet dropAreaAppearance;
        private DropAreaItemAppearanceSet dropAreaItemAppearance;
        private UltraPivotGridKeyActionMappings keyActionMappings;
        private Selection.SelectableItem pivotItem;
        private bool? allowDrop;
        private Infragistics.Win.UltraWinPivotGrid.FilterSelector.FilterSelector filterSelector;
        private ButtonAppearanceSet filterSelectorButtonAppearance;
        private AppearanceHolder filterSelectorAppearanceHolder;
        private UltraLicense license;
        private RowHeaderLayout rowHeaderLayout;
        private int rowHeaderIndentation;
        private Infragistics.Win.UltraWinPivotGrid.Internal.RowHeaderAreaSizeManager rowHeaderAreaSizeManager;
        #endregion Private Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of <see cref="UltraPivotGrid"/>.
        /// </summary>
        public UltraPivotGrid()
        {
            // attempt to obtain a license
            try
            {
                // Any exception other than FileNotFoundException from validation propagates out of
                // the constructor.
                this.license = LicenseManager.Validate(typeof(UltraPivotGrid), this) as UltraLicense;
            }
            catch (FileNotFoundException)
            {
                // The license could not be validated; the license field stays unassigned.
            }
            // Allows a transparent BackColor, which Windows Forms otherwise rejects.
            this.SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }
        #endregion // Constructor

        #region External Drag

        internal Infragistics.Win.UltraWinPivotGrid.Internal.ExternalDragManager ExternalDragManager
        {
            get
            {
                if (this.externalDragManager == null)
                {
                    this.externalDragManager = new Infragistics.Win.UltraWinPivotGrid.Internal.ExternalDragManager(this);
                }

                return this.externalDragManager;
            }
        }

        internal bool IsExternalDragInProgress
        {
            get
            {
                // False until the external drag manager has been created, so asking does not
                // create it.
                return this.externalDragManager != null && this.externalDragManager.IsDragging;
            }
        }

        /// <summary>
        /// Invoked when an object is dragged over the control.
        /// </summary>
        protected override void OnDragOver(DragEventArgs args)
        {
            // DragEventArgs carries screen coordinates, which are converted to client coordinates
            // before hit testing.
            Point clientPos = new Point(args.X, args.Y);
            clientPos = this.PointToClient(clientPos);
            // Only this control's drag wrapper is recognised. Any other payload arrives as null,
            // and the manager chooses the effect.
            PivotGridDropAreaBase.DragWrapper dragWrapper = args.Data.GetData(typeof(PivotGridDropAreaBase.DragWrapper)) as PivotGridDropAreaBase.DragWrapper;
            args.Effect = this.ExternalDragManager.ProcessDragOver(clientPos, dragWrapper);
            base.OnDragOver(args);
        }

        /// <summary>
        /// Invoked when an object is dropped onto the control.
        /// </summary>
        protected override void OnDragDrop(DragEventArgs args)
        {
            // The base DragDrop handlers run before the drop is processed.
            base.OnDragDrop(args);
            this.ExternalDragManager.ProcessDragDrop(args);
        }

        /// <summary>
        /// Invoked when an object is dragged into the control.
        /// </summary>
        protected override void OnDragEnter(DragEventArgs e)
        {
            base.OnDragEnter(e);
        }

        /// <summary>
        /// Invoked when an object is dragged out of the control.
        /// </summary>
        protected override void OnDragLeave(EventArgs e)
        {
            // The manager is told before the base handlers run so that its drag feedback is
            // cleared first.
            this.ExternalDragManager.OnDragLeave();
            base.OnDragLeave(e);
        }
        #endregion // External Drag

        #region Base Class Overrides

        #region InitializeColumn

        /// <summary>
        /// Occurs when a column is created.
        /// </summary>
        public event InitializeColumnHandler InitializeColumn
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_InitializeColumn, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_InitializeColumn, value); }
        }

        /// <summary>
        /// Raises <see cref="InitializeColumn"/> event.
        /// </summary>
        protected internal void OnInitializeColumn(InitializeColumnEventArgs e)
        {
            InitializeColumnHandler handler = (InitializeColumnHandler)this.Events[UltraPivotGridEventManager.EVENT_InitializeColumn];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // InitializeColumn

        #region InitializeRow

        /// <summary>
        /// Occurs when a row is created.
        /// </summary>
        public event InitializeRowHandler InitializeRow
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_InitializeRow, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_InitializeRow, value); }
        }

        /// <summary>
        /// Raises <see cref="InitializeRow"/> event.
        /// </summary>
        protected internal void OnInitializeRow(InitializeRowEventArgs e)
        {
            InitializeRowHandler handler = (InitializeRowHandler)this.Events[UltraPivotGridEventManager.EVENT_InitializeRow];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // InitializeRow

        #region InitializeDropAreaItem

        /// <summary>
        /// Occurs when a drop area item is created.
        /// </summary>
        public event InitializeDropAreaItemHandler InitializeDropAreaItem
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_InitializeDropAreaItem, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_InitializeDropAreaItem, value); }
        }

        /// <summary>
        /// Raises <see cref="InitializeDropAreaItem"/> event.
        /// </summary>
        protected internal void OnInitializeDropAreaItem(InitializeDropAreaItemEventArgs e)
        {
            InitializeDropAreaItemHandler handler = (InitializeDropAreaItemHandler)this.Events[UltraPivotGridEventManager.EVENT_InitializeDropAreaItem];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // InitializeDropAreaItem

        #region ActiveCellChanging

        /// <summary>
        /// Occurs when the active cell is about to change.
        /// </summary>
        public event ActiveCellChangingHandler ActiveCellChanging
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_ActiveCellChanging, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_ActiveCellChanging, value); }
        }

        /// <summary>
        /// Raises <see cref="ActiveCellChanging"/> event.
        /// </summary>
        protected internal void OnActiveCellChanging(ActiveCellChangingEventArgs e)
        {
            ActiveCellChangingHandler handler = (ActiveCellChangingHandler)this.Events[UltraPivotGridEventManager.EVENT_ActiveCellChanging];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // ActiveCellChanging

        #region ActiveCellChanged

        /// <summary>
        /// Occurs when the active cell has changed.
        /// </summary>
        public event ActiveCellChangedHandler ActiveCellChanged
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_ActiveCellChanged, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_ActiveCellChanged, value); }
        }

        /// <summary>
        /// Raises <see cref="ActiveCellChanged"/> event.
        /// </summary>
        protected internal void OnActiveCellChanged(ActiveCellChangedEventArgs e)
        {
            ActiveCellChangedHandler handler = (ActiveCellChangedHandler)this.Events[UltraPivotGridEventManager.EVENT_ActiveCellChanged];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // ActiveCellChanged

        #region ColumnSorting

        /// <summary>
        /// Occurs before a set of columns is sorted.
        /// </summary>
        public event ColumnSortingHandler ColumnSorting
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_ColumnSorting, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_ColumnSorting, value); }
        }

        /// <summary>
        /// Raises <see cref="ColumnSorting"/> event.
        /// </summary>
        protected internal void OnColumnSorting(ColumnSortingEventArgs e)
        {
            ColumnSortingHandler handler = (ColumnSortingHandler)this.Events[UltraPivotGridEventManager.EVENT_ColumnSorting];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // ColumnSorting

        #region ColumnSorted

        /// <summary>
        /// Occurs after a set of columns has been sorted.
        /// </summary>
        public event ColumnSortedHandler ColumnSorted
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_ColumnSorted, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_ColumnSorted, value); }
        }

        /// <summary>
        /// Raises <see cref="ColumnSorted"/> event.
        /// </summary>
        protected internal void OnColumnSorted(ColumnSortedEventArgs e)
        {
            ColumnSortedHandler handler = (ColumnSortedHandler)this.Events[UltraPivotGridEventManager.EVENT_ColumnSorted];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion // ColumnSorted

        #region SelectionChanging

        /// <summary>
        /// Occurs before the Selection collection has changed.
        /// </summary>
        public event SelectionChangingHandler SelectionChanging
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_SelectionChanging, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_SelectionChanging, value); }
        }

        /// <summary>
        /// Raises <see cref="SelectionChanging"/> event.
        /// </summary>
        protected internal void OnSelectionChanging(SelectionChangingEventArgs e)
        {
            SelectionChangingHandler handler = (SelectionChangingHandler)this.Events[UltraPivotGridEventManager.EVENT_SelectionChanging];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion SelectionChanging

        #region SelectionChanged

        /// <summary>
        /// Occurs after the Selection collection has changed.
        /// </summary>
        public event SelectionChangedHandler SelectionChanged
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_SelectionChanged, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_SelectionChanged, value); }
        }

        /// <summary>
        /// Raises <see cref="SelectionChanged"/> event.
        /// </summary>
        protected internal void OnSelectionChanged(SelectionChangedEventArgs e)
        {
            SelectionChangedHandler handler = (SelectionChangedHandler)this.Events[UltraPivotGridEventManager.EVENT_SelectionChanged];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion SelectionChanged

        #region DropAreaDragOver

        /// <summary>
        /// Occurs when an object is dragged over a drop area.
        /// </summary>
        public event DropAreaDragOverHandler DropAreaDragOver
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_DropAreaDragOver, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_DropAreaDragOver, value); }
        }

        /// <summary>
        /// Raises <see cref="DropAreaDragOver"/> event.
        /// </summary>
        protected internal void OnDropAreaDragOver(DropAreaDragOverEventArgs e)
        {
            DropAreaDragOverHandler handler = (DropAreaDragOverHandler)this.Events[UltraPivotGridEventManager.EVENT_DropAreaDragOver];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion DropAreaDragOver

        #region DropAreaDragDrop

        /// <summary>
        /// Occurs when an object is dropped onto a drop area.
        /// </summary>
        public event DropAreaDragDropHandler DropAreaDragDrop
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_DropAreaDragDrop, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_DropAreaDragDrop, value); }
        }

        /// <summary>
        /// Raises <see cref="DropAreaDragDrop"/> event.
        /// </summary>
        protected internal void OnDropAreaDragDrop(DropAreaDragDropEventArgs e)
        {
            DropAreaDragDropHandler handler = (DropAreaDragDropHandler)this.Events[UltraPivotGridEventManager.EVENT_DropAreaDragDrop];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion DropAreaDragDrop

        #region ColumnResizing

        /// <summary>
        /// Occurs before the width of one or more columns has changed.
        /// </summary>
        public event ColumnResizingHandler ColumnResizing
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_ColumnResizing, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_ColumnResizing, value); }
        }

        /// <summary>
        /// Raises <see cref="ColumnResizing"/> event.
        /// </summary>
        protected internal void OnColumnResizing(ColumnResizingEventArgs e)
        {
            ColumnResizingHandler handler = (ColumnResizingHandler)this.Events[UltraPivotGridEventManager.EVENT_ColumnResizing];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // ColumnResizing

        #region ColumnResized

        /// <summary>
        /// Occurs after the width of one or more columns has changed.
        /// </summary>
        public event ColumnResizedHandler ColumnResized
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_ColumnResized, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_ColumnResized, value); }
        }

        /// <summary>
        /// Raises <see cref="ColumnResized"/> event.
        /// </summary>
        protected internal void OnColumnResized(ColumnResizedEventArgs e)
        {
            ColumnResizedHandler handler = (ColumnResizedHandler)this.Events[UltraPivotGridEventManager.EVENT_ColumnResized];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion // ColumnResized

        #region FilterSelectorDisplaying

        /// <summary>
        /// Occurs before a <see cref="Infragistics.Win.UltraWinPivotGrid.FilterSelector.FilterSelector"/> is displayed.
        /// </summary>
        public event FilterSelectorDisplayingHandler FilterSelectorDisplaying
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_FilterSelectorDisplaying, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_FilterSelectorDisplaying, value); }
        }

        /// <summary>
        /// Raises <see cref="FilterSelectorDisplaying"/> event.
        /// </summary>
        protected internal void OnFilterSelectorDisplaying(FilterSelectorDisplayingEventArgs e)
        {
            FilterSelectorDisplayingHandler handler = (FilterSelectorDisplayingHandler)this.Events[UltraPivotGridEventManager.EVENT_FilterSelectorDisplaying];
            if (handler != null)
            {
                handler(this, e);
            }
        }
        #endregion // FilterSelectorDisplaying

        #region FilterSelectorClosed

        /// <summary>
        /// Occurs after a <see cref="Infragistics.Win.UltraWinPivotGrid.FilterSelector.FilterSelector"/> is closed.
        /// </summary>
        public event FilterSelectorClosedHandler FilterSelectorClosed
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_FilterSelectorClosed, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_FilterSelectorClosed, value); }
        }

        /// <summary>
        /// Raises <see cref="FilterSelectorClosed"/> event.
        /// </summary>
        protected internal void OnFilterSelectorClosed(FilterSelectorClosedEventArgs e)
        {
            FilterSelectorClosedHandler handler = (FilterSelectorClosedHandler)this.Events[UltraPivotGridEventManager.EVENT_FilterSelectorClosed];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion // FilterSelectorClosed

        #region RowHeaderResizing

        /// <summary>
        /// Occurs before the width one or more columns within the row header area have been resized.
        /// </summary>
        public event RowHeaderResizingHandler RowHeaderResizing
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_RowHeaderResizing, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_RowHeaderResizing, value); }
        }

        /// <summary>
        /// Raises <see cref="RowHeaderResizing"/> event.
        /// </summary>
        protected internal void OnRowHeaderResizing(RowHeaderResizingEventArgs e)
        {
            RowHeaderResizingHandler handler = (RowHeaderResizingHandler)this.Events[UltraPivotGridEventManager.EVENT_RowHeaderResizing];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion // RowHeaderResizing

        #region RowHeaderResized

        /// <summary>
        /// Occurs after the width of one or more columns within the row header area has changed.
        /// </summary>
        public event RowHeaderResizedHandler RowHeaderResized
        {
            add { this.Events.AddHandler(UltraPivotGridEventManager.EVENT_RowHeaderResized, value); }
            remove { this.Events.RemoveHandler(UltraPivotGridEventManager.EVENT_RowHeaderResized, value); }
        }

        /// <summary>
        /// Raises <see cref="RowHeaderResized"/> event.
        /// </summary>
        protected internal void OnRowHeaderResized(RowHeaderResizedEventArgs e)
        {
            RowHeaderResizedHandler handler = (RowHeaderResizedHandler)this.Events[UltraPivotGridEventManager.EVENT_RowHeaderResized];
            if (handler != null)
            {
                handler(this, e);
            }
        }

        #endregion // RowHeaderResized


        /// <summary>
        /// The event manager decides whether each event id is enabled before it is raised.
        /// </summary>
        internal void RaiseEvent(UltraPivotGridEventIds id, EventArgs args)
        {
            this.EventManager.RaiseEvent(id, args);
        }
        #endregion Base Class Overrides

        #region IGestureConsumer Members

        /// <summary>
        /// One scroll item equals one row header height in pixels. For example, 3 items with a 20
        /// px row header gives 60.
        /// </summary>
        int Touch.IGestureConsumer.ConvertItemsToScrollUnits(UIElement containerElement, Orientation orientation, int items)
        {
            // The scroll magnitude is the row header height.
            return items * this.Metrics.RowHeaderHeight;
        }

        int Touch.IGestureConsumer.ConvertPixelsToScrollUnits(UIElement containerElement, Orientation orientation, int pixels)
        {
            // Just return the number of pixels since they are considered the same as scroll units for our purposes
            return pixels;
        }

        Touch.GestureInfo Touch.IGestureConsumer.GetGestureInfo(Point clientPos)
        {
            Touch.GestureInfo gestureInfo = null;

            UIElement hit = this.UIElement.ElementFromPoint(clientPos);
                        
            UIElement parentUIElement = this.UIElement;
            // Press-and-tap and two-finger-tap are never offered. Every other gesture starts
            // enabled and may be turned off below.
            Touch.GestureModes gestureModes = Touch.GestureModes.All &
                                                      ~Touch.GestureModes.PressAndTap &
                                                      ~Touch.GestureModes.TwoFingerTap;

            // Walks from the hit element to the root. Any scroll bar, expansion indicator,
            // resizable element, or element that declares no gesture support disables all
            // gestures, so dragging those parts is not taken as a pan.
            while (hit != null)
            {
                //check for a scroll bar and disable gestures if that is true
                if (hit is Infragistics.Win.UltraWinScrollBar.ScrollBarUIElement
                    || hit is ExpansionIndicatorUIElement || hit is AdjustableUIElement)
                {
                    gestureModes = 0;
                    break;
                }

                UIElementBase uiElementBase = hit as UIElementBase;

                if (uiElementBase != null)
                {
                    if (!uiElementBase.SupportsGestures)
                    {
                        gestureModes = 0;
                        break;
                    }
                }

                // Traverse up the UIElement tree
                //
                hit = hit.Parent;
            }

            // parentUIElement is the control element, which the shown getter always creates, so
            // both scroll bars are always passed.
            gestureInfo = new Touch.GestureInfo(parentUIElement != null ? this.ScrollManager.HScroll : null,
                                                 parentUIElement != null ? this.ScrollManager.VScroll : null,
                                                 gestureModes,          
                                                 parentUIElement
                                                 );

            return gestureInfo;
        }

        bool Touch.IGestureConsumer.StartDragSelection(UIElement containerElement, Keys modifierKeys, out System.Collections.Generic.IEnumerable<Infragistics.Shared.ISelectableItem> initialSelection, out Type selectableItemType)
        {
            initialSelection = null;
            selectableItemType = null;

            return false;
        }

        /// <summary>
        /// Returns whether gestures are enabled on the instance. Requires <see cref="Infragistics.Win.Touch.ITouchProvider"/> enabled on <see cref="ControlUIElementBase"/> for gestures to be enabled.
        /// </summary>
        bool Touch.IGestureConsumer.GesturesEnabled
        {
            get
            {
                // Gestures also need the control to be enabled.
                return this.Enabled && this.GesturesEnabledResolved;
            }
        }

        bool Touch.IGestureConsumer.SupportsPressAndHold(Point clientPos)
        {
            // Look for a drop down control

            Control dropDownControl = DropDownManager.GetCurrentDropDownControl(this);
            // Press-and-hold is refused while a dropdown other than this control is open, so the
            // gesture does not act behind it.
            if ((dropDownControl != null) && (dropDownControl != this))
            {
                // Do not allow gestures if a dropdown edit is displayed
                return false;
            }

            return true;
        }

        Touch.SupportedPanningActions Touch.IGestureConsumer.GetSupportedPanningActions(UIElement containerElement, Point clientPos)
        {
            Touch.SupportedPanningActions supportedPanningActions = 0;

            ScrollManager scrollMgr = this.ScrollManager;

            // Panning is offered only along axes whose scroll bar exists and is enabled.
            if ((scrollMgr.HScroll != null) && scrollMgr.HScroll.EnabledResolved)
                supportedPanningActions |= Touch.SupportedPanningActions.PanHoriz;

            if ((scrollMgr.VScroll != null) && scrollMgr.VScroll.EnabledResolved)
                supportedPanningActions |= Touch.SupportedPanningActions.PanVert;
            return supportedPanningActions;
        }

        bool Touch.IGestureConsumer.PerformDefaultAction(Touch.GestureEventArgs eventArgs)
        {
            return false;
        }

        void Touch.IGestureConsumer.StartGesture(Touch.Gesture gesture)
        {
            // See if there is a currently active drop down control
            Control dropDownControl = DropDownManager.GetCurrentDropDownControl(this);

            // Any gesture closes an open foreign dropdown first.
            if (dropDownControl != null && dropDownControl != this)
            {
                // Close the dropdown. Filter Selector is the only dropdown supported.
                DropDownManager.CloseDropDown(this);
            }
        }

        void Touch.IGestureConsumer.RaiseEvent(Touch.GestureEventIds eventId, EventArgs eventArgs)
        {
            this.RaiseGestureEventInternal(eventId, eventArgs);
        }
        #endregion IGestureConsumer Members

        #region OnGestureXXX and RaiseGestureEventInternal

        /// <summary>
        /// GesturesEnabled determines whether Multi Touch gestures are enabled. <seealso cref="Infragistics.Win.Touch.ITouchProvider"/>
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         This property indicates whether OnGestureXXXX events should be fired. If GesturesEnabled is set to True, and a valid <see cref="Infragistics.Win.Touch.ITouchProvider"/> is attached to <see cref="ControlUIElementBase"/>, then OnGestureXXXX methods should raise.
        ///     </para>
        /// </remarks>
        [LocalizedDescription("LD_UltraPivotGrid_P_GesturesEnabled")]
        [LocalizedCategory("LC_Touch")]
        public DefaultableBoolean GesturesEnabled
        {
            get
            {
                return this.gesturesEnabled;
            }

            set
            {
                if (value != this.gesturesEnabled)
                {
                    this.gesturesEnabled = value;
                    this.NotifyPropChange(PropertyIds.GesturesEnabled);
                }
            }
        }

        /// <summary>
        /// Returns True if the developer has serialized a non default value for the GesturesEnabled property.
        /// </summary>
        protected bool ShouldSerializeGesturesEnabled( )
        {
            return this.gesturesEnabled != DefaultableBoolean.Default;
        }

        /// <summary>
        /// Resets the GesturesEnabled property to default.
        /// </summary>
        public void ResetGesturesEnabled( )
        {
            this.GesturesEnabled = DefaultableBoolean.Default;
        }

        /// <summary>
        /// Resolves GesturesEnabled property. If set to default uses the static GesturesEnabled property on <see cref="UltraControlBase"/>. Gestures are enabled by default.
        /// </summary>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public Boolean GesturesEnabledResolved
        {
            get
            {
                if (this.gesturesEnabled != DefaultableBoolean.Default)
                    return ( this.gesturesEnabled == DefaultableBoolean.True );

                return UltraControlBase.GesturesEnabled;
            }
        }

        /// <summary>
        /// Invoked to determine the state of a <see cref="UltraPivotGrid"/> gesture.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnGestureQueryStatus is a virtual method and can be overridden in a derived class.
        ///         Returns a GestureQueryStatusEventArgs that contains the properties EventData,
        ///         QueryStatusProperties and Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.GestureQueryStatusEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        protected override void OnGestureQueryStatus( Infragistics.Win.Touch.GestureQueryStatusEventArgs e )
        {
            // Each gesture override raises its event only if the event manager has that event
            // enabled, so events can be suppressed per event id.
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.GestureQueryStatus ) )
                return;

            base.OnGestureQueryStatus(e);
        }

        /// <summary>
        /// Invoked to initialize a <see cref="UltraPivotGrid"/> gesture.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnGestureStarting is a virtual method and can be overridden in a derived class.
        ///         Returns a GestureStartingEventArgs that contains the properties EventData, AllowStart,
        ///         AllowableTransforms, Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.GestureStartingEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        protected override void OnGestureStarting( Infragistics.Win.Touch.GestureStartingEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.GestureStarting ) )
                return;

            base.OnGestureStarting(e);
        }

        /// <summary>
        /// Invoked when <see cref="UltraPivotGrid"/> is panned using single touch.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnPanGesture is a virtual method and can be overridden in a derived class.
        ///         Returns a PanGestureEventArgs that contains the properties EventData, AllowStart,
        ///         AllowableTransforms, StartPoint, CurrentPoint, PanGestureActions, Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.PanGestureEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        protected override void OnPanGesture( Infragistics.Win.Touch.PanGestureEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.PanGesture ) )
                return;

            base.OnPanGesture(e);
        }

        /// <summary>
        /// Invoked when a <see cref="UltraPivotGrid"/> gesture is completed.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnGestureCompleted is a virtual method and can be overridden in a derived class.
        ///         Returns a GestureCompletedEventArgs that contains the properties EventData, FinishX,
        ///         FinishY, IsInertia, Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.GestureCompletedEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        protected override void OnGestureCompleted( Infragistics.Win.Touch.GestureCompletedEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.GestureCompleted ) )
                return;

            base.OnGestureCompleted(e);
        }

        /// <summary>
        /// Invoked when <see cref="UltraPivotGrid"/> is zoomed.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnZoomGesture is a virtual method and can be overridden in a derived class.
        ///         Returns a ZoomGestureEventArgs that contains the properties EventData, AllowStart,
        ///         AllowableTransforms, ScaleFactor, IsInertia, StartDistance, CurrentDistance, Tag of
        ///         type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.ZoomGestureEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        protected override void OnZoomGesture( Infragistics.Win.Touch.ZoomGestureEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.ZoomGesture ) )
                return;

            base.OnZoomGesture(e);
        }

        /// <summary>
        /// Invoked when <see cref="UltraPivotGrid"/> is rotated.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnRotateGesture is a virtual method and can be overridden in a derived class.
        ///         Returns a RotateGestureEventArgs that contains the properties EventData, AllowStart,
        ///         AllowableTransforms, StartPoint, CurrentPoint, RotatedValueInRadians, IsInertia,
        ///         Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.RotateGestureEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        protected override void OnRotateGesture( Infragistics.Win.Touch.RotateGestureEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.RotateGesture ) )
                return;

            base.OnRotateGesture(e);
        }

        /// <summary>
        /// Invoked when <see cref="UltraPivotGrid"/> is touched and tapped.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnPressAndTapGesture is a virtual method and can be overridden in a derived class.
        ///         Returns a PressAndTapGestureEventArgs that contains the properties EventData and
        ///         Location of type Point, Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.PressAndTapGestureEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        /// <seealso cref="GesturesEnabled"/>
        protected override void OnPressAndTapGesture( Infragistics.Win.Touch.PressAndTapGestureEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.PressAndTapGesture ) )
                return;

            base.OnPressAndTapGesture(e);
        }

        /// <summary>
        /// Invoked when <see cref="UltraPivotGrid"/> is tapped once using two fingers.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnTwoFingerTapGesture is a virtual method and can be overridden in a derived class.
        ///         Returns a TwoFingerTapGestureEventArgs that contains the properties EventData and
        ///         Location of type Point, Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.TwoFingerTapGestureEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        /// <seealso cref="GesturesEnabled"/>
        protected override void OnTwoFingerTapGesture( Infragistics.Win.Touch.TwoFingerTapGestureEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.TwoFingerTapGesture ) )
                return;

            base.OnTwoFingerTapGesture(e);
        }

        /// <summary>
        /// Invoked when <see cref="UltraPivotGrid"/> is pressed and held.
        /// </summary>
        /// <remarks>
        ///     <para class="body">
        ///         OnPressAndHoldGesture is a virtual method and can be overridden in a derived class.
        ///         Returns a PressAndHoldGestureEventArgs that contains the properties EventData,
        ///         Location, Duration of type Point, Time of type Int32, Tag of type Object.
        ///     </para>
        /// </remarks>
        /// <param name="e">
        /// The method returns the object, <see cref="Infragistics.Win.Touch.PressAndHoldGestureEventArgs"/>, 
        /// which provides information about the gesture. 
        /// </param>
        protected override void OnPressAndHoldGesture( Infragistics.Win.Touch.PressAndHoldGestureEventArgs e )
        {
            if ( !this.EventManager.IsEnabled( UltraPivotGridEventIds.PressAndHoldGesture ) )
                return;

            base.OnPressAndHoldGesture(e);
        }

        /// <summary>
        /// Dispatches each gesture id to its On… method. The as-cast yields null if the args type
        /// does not match the id. Unknown ids are ignored.
        /// </summary>
        internal void RaiseGestureEventInternal( Infragistics.Win.Touch.GestureEventIds eventId, EventArgs eventArgs )
        {
            switch ( eventId )
            {
                case Touch.GestureEventIds.QueryStatus:
                    this.OnGestureQueryStatus( eventArgs as Touch.GestureQueryStatusEventArgs );
                    break;
                case Touch.GestureEventIds.Starting:
                    this.OnGestureStarting( eventArgs as Touch.GestureStartingEventArgs );
                    break;
                case Touch.GestureEventIds.Completed:
                    this.OnGestureCompleted( eventArgs as Touch.GestureCompletedEventArgs );
                    break;
                case Touch.GestureEventIds.Pan:
                    this.OnPanGesture( eventArgs as Touch.PanGestureEventArgs );
                    break;
                case Touch.GestureEventIds.Zoom:
                    this.OnZoomGesture( eventArgs as Touch.ZoomGestureEventArgs );
                    break;
                case Touch.GestureEventIds.Rotate:
                    this.OnRotateGesture( eventArgs as Touch.RotateGestureEventArgs );
                    break;
                case Touch.GestureEventIds.PressAndTap:
                    this.OnPressAndTapGesture( eventArgs as Touch.PressAndTapGestureEventArgs );
                    break;
                case Touch.GestureEventIds.TwoFingerTap:
                    this.OnTwoFingerTapGesture( eventArgs as Touch.TwoFingerTapGestureEventArgs );
                    break;
                case Touch.GestureEventIds.PressAndHold:
                    this.OnPressAndHoldGesture( eventArgs as Touch.PressAndHoldGestureEventArgs );
                    break;
                default:
                    break;
            }
        }

        #endregion OnGestureXXX

        #region ISelectionManager Members

        /// <summary>
        /// Only cell items move the active cell. Row and column items are ignored.
        /// </summary>
        bool ISelectionManager.ActivateItem(ISelectableItem item)
        {
            Selection.CellSelectableItem cell = item as Selection.CellSelectableItem;
            if (cell != null)
            {
                this.SetActiveCellHelper(cell.Row, cell.Column, Infragistics.Win.UIActionNotification.UIAction.Mouse);
            }

            return false;
        }

        void ISelectionManager.ClearInitialSelection()
        {
        }

        void ISelectionManager.DoDragScrollHorizontal(int timerInterval)
        {
            CellAreaUIElement cellArea = this.UIElement.CellAreaElement;
            if (cellArea == null)
                return;

            Point clientPos = this.PointToClient(Control.MousePosition);
            int distance;
            ArrowDirection scrollArrow;
            // Only the direction is used from NeedsDragScroll here. The step is a fixed 16 pixels
            // per timer tick, whatever the distance.
            this.Selection.NeedsDragScroll(Orientation.Horizontal, this.pivotItem, clientPos, cellArea.Rect, out distance, out scrollArrow, 16);
            // Any direction other than Left scrolls right, including when no scroll is needed.
            int dir = (scrollArrow == ArrowDirection.Left) ? -1 : 1;

            int scrollMag = 16 * dir;
            this.ScrollManager.Scroll(Orientation.Horizontal, scrollMag, true);
        }

        void ISelectionManager.DoDragScrollVertical(int timerInterval)
        {
            CellAreaUIElement cellArea = this.UIElement.CellAreaElement;
            if (cellArea == null)
                return;

            Point clientPos = this.PointToClient(Control.MousePosition);
            int distance;
            ArrowDirection scrollArrow;
            this.Selection.NeedsDragScroll(Orientation.Vertical, this.pivotItem, clientPos, cellArea.Rect, out distance, out scrollArrow, 16);
            // Any direction other than Up scrolls down.
            int dir = (scrollArrow == ArrowDirection.Up) ? -1 : 1;

            int scrollMag = 16 * dir;
            this.ScrollManager.Scroll(Orientation.Vertical, scrollMag, true);
        }

        bool ISelectionManager.DoesDragNeedScrollHorizontal(Point clientPos, ref int timerInterval)
        {
            CellAreaUIElement cellArea = this.UIElement.CellAreaElement;
            if (cellArea == null)
                return false;

            int distance;
            ArrowDirection scrollArrow;
            // 16 is the drag-scroll margin passed in. The timer interval is updated only when
            // scrolling is needed, so the caller's value is otherwise left as it was.
            bool ret = this.Selection.NeedsDragScroll(Orientation.Horizontal, this.pivotItem, clientPos, cellArea.Rect, out distance, out scrollArrow, 16);
            if (ret)
            {
                timerInterval = this.Selection.GetDragScrollTimerInterval(Orientation.Horizontal, distance);
            }

            return ret;
        }

        bool ISelectionManager.DoesDragNeedScrollVertical(Point clientPos, ref int timerInterval)
        {
            CellAreaUIElement cellArea = this.UIElement.CellAreaElement;
            if (cellArea == null)
                return false;

            int distance;
            ArrowDirection scrollArrow;
            bool ret = this.Selection.NeedsDragScroll(Orientation.Vertical, this.pivotItem, clientPos, cellArea.Rect, out distance, out scrollArrow, 16);
            if (ret)
            {
                timerInterval = this.Selection.GetDragScrollTimerInterval(Orientation.Vertical, distance);
            }

            return ret;
        }

        void ISelectionManager.EnterSnakingMode(ISelectableItem item)
        {
        }

        Control ISelectionManager.GetControl()
        {
            return this;
        }

        ISelectableItem ISelectionManager.GetPivotItem(ISelectableItem item)
        {
            return this.pivotItem;
        }

        ISelectionStrategy ISelectionManager.GetSelectionStrategy(ISelectableItem item)
        {
            return this.Selection.GetSelectionStrategy(item);
        }

        bool ISelectionManager.IsItemSelectableWithCurrentSelection(ISelectableItem item)
        {
            Selection.SelectableItem selectableItem = item as Selection.SelectableItem;
            if (selectableItem == null)
                return false;

            // With no anchor, or an item of the anchor's type, selection is always allowed. Mixing
            // types needs the matching AllowDisparateSelection flag for the new item's type.
            if (this.pivotItem == null || selectableItem.ItemType == this.pivotItem.ItemType)
                return true;

            AllowDisparateSelection allowDisparateSelection = this.Selection.AllowDisparateSelection;
            switch (selectableItem.ItemType)
            {
                case DataItemType.Cell: return (allowDisparateSelection & AllowDisparateSelection.Cells) == AllowDisparateSelection.Cells;
                case DataItemType.Column: return (allowDisparateSelection & AllowDisparateSelection.Columns) == AllowDisparateSelection.Columns;
                case DataItemType.Row: return (allowDisparateSelection & AllowDisparateSelection.Rows) == AllowDisparateSelection.Rows;
            }

            return false;
        }

        bool ISelectionManager.IsMaxSelectedItemsExceeded(ISelectableItem item)
        {
            return false;
        }

        ISelectableItem ISelectionManager.ItemNearestPoint(Point clientPos, ISelectableItem item)
        {
            if (this.pivotItem == null)
                return null;

            // While Ctrl or Shift is held, no nearest item is reported, so modifier clicks are not
            // snapped to a neighbouring item.
            if ( PivotGridUtilities.IsControlKeyDown || PivotGridUtilities.IsShiftKeyDown )
                return null;

            DataItemType itemType = this.pivotItem.ItemType;
            UIElement element = this.UIElement.ElementFromPoint(clientPos);
            // Climbs from the hit element to the first ancestor whose selectable item has the
            // anchor's type. For example, a hit on text inside a cell resolves to the cell.
            for ( ; null != element; element = element.Parent )
            {
                ISelectableItem hitSelectableItem = element.SelectableItem;
                Selection.SelectableItem hitItem = hitSelectableItem as Selection.SelectableItem;
                if ( hitItem != null && hitItem.ItemType == itemType )
                    return hitItem;
            }

            return null;
        }

        void ISelectionManager.OnDragEnd(bool cancelled)
        {
        }

        void ISelectionManager.OnDragMove(ref MouseMessageInfo msginfo)
        {
        }

        bool ISelectionManager.OnDragStart(ISelectableItem item, Point mousePosition)
        {
            return false;
        }

        void ISelectionManager.OnMouseUp(ref MouseMessageInfo msginfo)
        {
        }

        bool ISelectionManager.SelectItem( ISelectableItem item, bool clearExisting )
        {
            Selection.SelectableItem pgItem = Selection.SelectableItem.FromISelectableItem(item);
            if (pgItem == null)
                return false;

            // Items that report they are not selectable are skipped without changing the
            // selection.
            if (!pgItem.IsSelectable)
                return false;

            pgItem.Select(clearExisting, Infragistics.Win.UIActionNotification.UIAction.Mouse);
            return false;
        }

        bool ISelectionManager.UnselectItem(ISelectableItem item, bool clearExisting)
        {
            Selection.SelectableItem pgItem = Selection.SelectableItem.FromISelectableItem(item);
            if (pgItem == null)
                return false;

            // Always unselects, with no IsSelectable check.
            pgItem.Unselect(Infragistics.Win.UIActionNotification.UIAction.Mouse);
            return false;
        }

        bool ISelectionManager.SelectRange(ISelectableItem item, bool clearExisting)
        {
            if (this.pivotItem == null)
                return false;

            Selection.SelectableItem selectableItem = Selection.SelectableItem.FromISelectableItem(item);
            if (selectableItem == null)
                return false;

            // Ranges only span items of the anchor's type. A mismatched item is ignored.
            if (selectableItem.ItemType != this.pivotItem.ItemType)
                return false;

            selectableItem.SelectRange(this.pivotItem, clearExisting, Infragistics.Win.UIActionNotification.UIAction.Mouse );
            return false;
        }

        bool ISelectionManager.UnselectRange(ISelectableItem item, bool clearExisting)
        {
            return false;
        }

        void ISelectionManager.SetInitialSelection(ISelectableItem item)
        {
        }

        void ISelectionManager.SetPivotItem(ISelectableItem item, bool isRangeSelect)
        {
            // A range select keeps the existing anchor, so Shift-clicks grow from the first click.
            // A plain select, or the first select, moves the anchor.
            if (!isRangeSelect || this.pivotItem == null)
                this.pivotItem = item as Selection.SelectableItem;
        }

        void ISelectionManager.TranslateItem(ref ISelectableItem item)
        {
        }
        #endregion ISelectionManager Members

        #region Control Overrides

        /// <summary>
        /// Returns the main UIElement of the control.
        /// </summary>
        protected override ControlUIElementBase ControlUIElement
        {
            get
            {
                if (this.controlElement == null)
                {
                    this.controlElement = new Infragistics.Win.UltraWinPivotGrid.UIElements.UltraPivotGridUIElement(this);
                }

                return this.controlElement;
            }
        }

        /// <summary>
        /// Creates the component role used for application styling.
        /// </summary>
        protected override Infragistics.Win.AppStyling.ComponentRole CreateComponentRole()
        {
            return new Infragistics.Win.UltraWinPivotGrid.Internal.UltraPivotGridRole(this);
        }

        /// <summary>
        /// Returns the selection manager of the control.
        /// </summary>
        protected override ISelectionManager GetSelectionManager()
        {
            return this;
        }

        /// <summary>
        /// Displays the About dialog at design time.
        /// </summary>
        [DesignOnly(true)]
        [LocalizedDescription("LD_UltraPivotGrid_P_About")]
        [LocalizedCategory("LC_Design")]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [ParenthesizePropertyName(true)]
        [Editor(typeof(AboutDialogEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public object About
        {
            // Always null. The property exists only to host the About dialog editor in the
            // designer.
            get { return null; }
        }

        /// <summary>
        /// Null when license validation threw FileNotFoundException in the constructor.
        /// </summary>
        UltraLicense IUltraLicensedComponent.License
        {
            get { return this.license; }
        }
        #endregion // Control Overrides

        #region Properties

        #region Public Properties

        #region AllowColumnResize

        /// <summary>
        /// Specifies whether the user can resize column boundaries that are adjacent to column headers.
        /// </summary>
        [LocalizedDescription("LD_UltraPivotGrid_P_AllowColumnResize")]
        [LocalizedCategory("LC_Behavior")]
        public bool AllowColumnResize
        {
            get { return this.allowColumnResize; }
            set
            {
                if (value != this.allowColumnResize)
                {
                    this.allowColumnResize = value;
                    this.NotifyPropChange(PropertyIds.AllowColumnResize);
                }
            }
        }

        /// <summary>
        /// Returns a boolean indicating if the <see cref="AllowColumnResize"/> property needs to be serialized.
        /// </summary>
        protected bool ShouldSerializeAllowColumnResize()
        {
            // Only false is persisted, since true is the default.
            return !(this.allowColumnResize);
        }

        /// <summary>
        /// Restores the <see cref="AllowColumnResize"/> property to its default state.
        /// </summary>
        protected void ResetAllowColumnResize()
        {
            this.AllowColumnResize = true;
        }
        #endregion // AllowColumnResize

        #region ColumnAutoSizing

        /// <summary>
        /// Indicates the behavior of column autosizing.
        /// </summary>
        [LocalizedDescription("LD_UltraPivotGrid_P_ColumnAutoSizing")]
        [LocalizedCategory("LC_Behavior")]
        public ColumnAutoSizeFlags ColumnAutoSizing
        {
            get { return this.columnAutoSizing; }
            set
            {
                if (value != this.columnAutoSizing)
                {
                    this.columnAutoSizing = value;
                    this.NotifyPropChange(PropertyIds.ColumnAutoSizing);
                }
            }
        }

        /// <summary>
        /// Returns true if the ColumnAutoSizing property should be serialized.
        /// </summary>
        protected bool ShouldSerializeColumnAutoSizing()
        {
            return this.columnAutoSizing != ColumnAutoSizeFlags.HeaderAndCells;
        }

        /// <summary>
        /// Resets the ColumnAutoSizing property.
        /// </summary>
        protected void ResetColumnAutoSizing()
        {
            // Reset sets the field directly and always notifies, even when the value was already
            // the default.
            this.columnAutoSizing = ColumnAutoSizeFlags.HeaderAndCells;
            this.NotifyPropChange(PropertyIds.ColumnAutoSizing);
        }
        #endregion // ColumnAutoSizing

        #region AllowDrop

        /// <summary>
        /// Gets or sets a value indicating whether the control can func as a drop target of virtual bands or virtual columns.
        /// </summary>
        [LocalizedDescription("LD_UltraPivotGrid_P_AllowDrop")]
        [LocalizedCategory("LC_Behavior")]
        public override bool AllowDrop
        {
            get
            {
                // Unset (null) means drops are allowed by default. Only an explicitly assigned
                // value is serialized.
                return null == this.allowDrop ? true : this.allowDrop.Value;
            }

            set
            {
                // The first assignment always counts as a change, even if it equals the default,
                // so that it is persisted.
                if (null == this.allowDrop || this.allowDrop.Value != value)
                {
                    this.allowDrop = value;
                    this.NotifyPropChange(PropertyIds.AllowDrop);
                }
            }
        }

        /// <summary>
        /// Returns true if the AllowDrop property should be serialized.
        /// </summary>
        protected internal bool ShouldSerializeAllowDrop()
        {
            return null != this.allowDrop;
        }

        /// <summary>
        /// Resets the AllowDrop property.
        /// </summary>
        protected void ResetAllowDrop()
        {
            this.allowDrop = null;
            this.NotifyPropChange(PropertyIds.AllowDrop);
        }
        #endregion // AllowDrop

        #region Appearance

        /// <summary>
        /// The appearance object whose properties are used to format the object.
        /// </summary>		
        [LocalizedDescription("LD_UltraPivotGrid_P_Appearance")]
        [LocalizedCategory("LC_Appearance")]
        public AppearanceBase Appearance
        {
            get
            {
                // The holder is created on first access and linked to the shared Appearances
                // collection so that named appearances resolve.
                if (null == this.appearanceHolder)
                {
                    this.appearanceHolder = new AppearanceHolder();
                    this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                if (null == this.appearanceHolder.Collection)
                    this.appearanceHolder.Collection = this.Appearances;

                return this.appearanceHolder.Appearance;
            }

            set
            {
                if (null == this.appearanceHolder)
                {
                    this.appearanceHolder = new AppearanceHolder();
                    this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                if (null == this.appearanceHolder.Collection)
                    this.appearanceHolder.Collection = this.Appearances;

                // The holder is checked before NotifyPropChange, so setting the same appearance
                // again raises nothing.
                if (value != this.appearanceHolder.Appearance)
                {
                    this.appearanceHolder.Appearance = value;
                    this.NotifyPropChange(PropertyIds.Appearance);
                }
            }
        }

        /// <summary>
        /// Indicates if the <see cref="Appearance"/> property should be persisted.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected internal bool ShouldSerializeAppearance()
        {
            // Only persisted when an appearance exists and has settings to save.
            return null != this.appearanceHolder && this.appearanceHolder.HasAppearance && this.appearanceHolder.ShouldSerialize();
        }

        /// <summary>
        /// Provides indication that the <see cref="Appearance"/> property has been modified.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAppearance()
        {
            // Reset only notifies when there was something persisted to clear.
            if (this.ShouldSerializeAppearance())
            {
                this.appearanceHolder.Reset();
                this.NotifyPropChange(PropertyIds.Appearance);
            }
        }

        internal bool HasAppearance
        {
            get { return this.ShouldSerializeAppearance(); }
        }
        #endregion // Appearance

        #region CellAppearance

        /// <summary>
        /// Gets the object that holds a set of appearance settings that define the appearance of cells.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraPivotGrid_P_CellAppearance")]
        public CellAppearanceSet CellAppearance
        {
            get
            {
                if (null == this.cellAppearance)
                {
                    this.cellAppearance = new CellAppearanceSet();
                    this.cellAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.cellAppearance;
            }
        }

        /// <summary>
        /// Called when a CellAppearance subobject's property changes
        /// </summary>
        private void OnCellAppearanceSubObjectPropChanged(PropChangeInfo propChange)
        {
            this.NotifyPropChange(PropertyIds.CellAppearance, propChange);
        }

        /// <summary>
        /// Returns true if the <see cref="CellAppearance"/> object has been allocated, otherwise returns false.
        /// </summary>
        protected internal bool ShouldSerializeCellAppearance()
        {
            return null != this.cellAppearance && this.cellAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Frees the <see cref="CellAppearance"/> object so that it can be garbage collected. This method is intended for use by the designer, allowing it to restore the control to its default state.
        /// </summary>
        protected void ResetCellAppearance()
        {
            if (this.cellAppearance != null)
                this.cellAppearance.Reset();
        }
        #endregion // CellAppearance

        #region RowHeaderAppearance

        /// <summary>
        /// Gets the object that holds a set of appearance settings that define the appearance of cells.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraPivotGrid_P_RowHeaderAppearance")]
        public PivotGridAxisItemHeaderAppearanceSet RowHeaderAppearance
        {
            get
            {
                if (null == this.rowHeaderAppearance)
                {
                    this.rowHeaderAppearance = new PivotGridAxisItemHeaderAppearanceSet();
                    this.rowHeaderAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.rowHeaderAppearance;
            }
        }

        /// <summary>
        /// Returns true if the <see cref="RowHeaderAppearance"/> object has been allocated, otherwise returns false.
        /// </summary>
        protected internal bool ShouldSerializeRowHeaderAppearance()
        {
            return null != this.rowHeaderAppearance && this.rowHeaderAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Frees the <see cref="RowHeaderAppearance"/> object so that it can be garbage collected. This method is intended for use by the designer, allowing it to restore the control to its default state.
        /// </summary>
        protected void ResetRowHeaderAppearance()
        {
            if (this.rowHeaderAppearance != null)
                this.rowHeaderAppearance.Reset();
        }
        #endregion // RowHeaderAppearance

        #region RowHeaderLayout

        /// <summary>
        /// Specifies the layout of row headers.
        /// </summary>
        /// <value>The layout of row headers as specified by a member of the <see cref="RowHeaderLayout"/> enumeration. The default value is <b>Standard</b>.</value>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraPivotGrid_P_RowHeaderLayout")]
        public RowHeaderLayout RowHeaderLayout
        {
            get
            {
                return this.rowHeaderLayout;
            }

            set
            {
                if (value != this.rowHeaderLayout)
                {
                    this.rowHeaderLayout = value;

                    // A layout change invalidates cached sizes and positions, row header area
                    // widths, and the element tree. With no view yet there is nothing to
                    // recompute.
                    if (this.view != null)
                    {
                        this.view.ResetSizeAndPositionInfo(true);

                        if (this.rowHeaderAreaSizeManager != null)
                        {
                            this.rowHeaderAreaSizeManager.Dirty();
                        }

                        if (this.controlElement != null)
                        {
                            this.UIElement.Dirty(true, true);
                        }
                    }

                    this.NotifyPropChange(PropertyIds.RowHeaderLayout);
                }
            }
        }

        /// <summary>
        /// Returns true if the RowHeaderLayout property should be serialized.
        /// </summary>
        protected bool ShouldSerializeRowHeaderLayout()
        {
            return this.RowHeaderLayout != RowHeaderLayout.Standard;
        }

        /// <summary>
        /// Resets the RowHeaderLayout property.
        /// </summary>
        protected void ResetRowHeaderLayout()
        {
            this.RowHeaderLayout = RowHeaderLayout.Standard;
        }
        #endregion // RowHeaderLayout
        
        #region RowHeaderIndentation

        /// <summary>
        /// Specifies the indentation in pixels.
        /// </summary>
        /// <value>The indentation in pixels with which the row header contents are offset. The default value is 0.</value>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraPivotGrid_P_RowHeaderIndentation")]
        public int RowHeaderIndentation
        {
            get
            {
                return this.rowHeaderIndentation;
            }

            set
            {
                if (value != this.rowHeaderIndentation)
                {
                    // Negative values are rejected only when they differ from the current value,
                    // which can never be negative.
                    if (value < 0)
                        throw new ArgumentOutOfRangeException("value");

                    this.rowHeaderIndentation = value;

                    if (this.controlElement != null)
                    {
                        this.UIElement.Dirty(true, true);
                    }

                    this.NotifyPropChange(PropertyIds.RowHeaderIndentation);
                }
            }
        }

        /// <summary>
        /// Returns true if the RowHeaderIndentation property should be serialized.
        /// </summary>
        protected bool ShouldSerializeRowHeaderIndentation()
        {
            return 0 != this.RowHeaderIndentation;
        }

        /// <summary>
        /// Resets the RowHeaderIndentation property.
        /// </summary>
        protected void ResetRowHeaderIndentation()
        {
            this.RowHeaderIndentation = 0;
        }

        internal int RowHeaderIndentationResolved
        {
            get
            {
                RowHeaderLayout layout = this.RowHeaderLayout;
                if (layout == RowHeaderLayout.Standard)
                    return 0;

                // A positive explicit indentation wins over the layout default. Standard layout
                // always gets 0, even if an indentation is set.
                if (this.rowHeaderIndentation > 0)
                    return this.rowHeaderIndentation;

                // The default is one row header height for Compact and 15 px otherwise. In touch
                // mode it is widened to at least the touch expansion indicator width, so the
                // indicator fits.
                int indentation = layout == RowHeaderLayout.Compact ? this.Metrics.RowHeaderHeight : DefaultRowHeaderIndentation_SuperCompact;

                if (this.AreTouchMetricsEnabled)
                {
                    Size expansionIndicatorSize = this.Metrics.TouchElementSizes.GetElementSize(Infragistics.Win.UltraWinPivotGrid.Internal.TouchElement.ExpansionIndicator);
                    indentation = Math.Max(indentation, expansionIndicatorSize.Width);
                }

                return indentation;
            }
        }
        #endregion // RowHeaderIndentation

        #region RowHeaderAutoSizing

        /// <summary>
        /// Indicates the behavior of row header's auto-sizing.
        /// </summary>
        [LocalizedDescription("LD_UltraPivotGrid_P_RowHeaderAutoSizing")]
        [LocalizedCategory("LC_Behavior")]
        public Infragistics.Win.UltraWinPivotGrid.RowHeaderAutoSizing RowHeaderAutoSizing
        {
            get { return this.rowHeaderAutoSizing; }
            set
            {
                if (value != this.rowHeaderAutoSizing)
                {
                    this.rowHeaderAutoSizing = value;

                    this.NotifyPropChange(PropertyIds.RowHeaderAutoSizing);
                }
            }
        }

        /// <summary>
        /// Returns true if the RowHeaderAutoSizing property should be serialized.
        /// </summary>
        protected bool ShouldSerializeRowHeaderAutoSizing()
        {
            return this.rowHeaderAutoSizing != RowHeaderAutoSizing.Horizontal;
        }

        /// <summary>
        /// Resets the RowHeaderAutoSizeing property.
        /// </summary>
        protected void ResetRowHeaderAutoSizing()
        {
            this.RowHeaderAutoSizing = RowHeaderAutoSizing.Horizontal;
        }
        #endregion // RowHeaderAutoSizng

        #region AllowRowHeaderResize

        /// <summary>
        /// Used to permit or restrict the interactive resizing of row header regions.
        /// </summary>
        [LocalizedDescription("LD_UltraPivotGrid_P_AllowRowHeaderResize")]
        [LocalizedCategory("LC_Behavior")]
        public RowHeaderSizing AllowRowHeaderResize
        {
            get { return this.allowRowHeaderResize; }
            set
            {
                if (value != this.allowRowHeaderResize)
                {
                    this.allowRowHeaderResize = value;
                    this.NotifyPropChange(PropertyIds.AllowRowHeaderResize);
                }
            }

        }

        /// <summary>
        /// Returns a boolean indicating if the AllowRowHeaderResize property needs to be serialized.
        /// </summary>
        /// <returns>Returns true if the AllowRowHeaderResize property needs to be serialized, otherwise returns false.</returns>
        protected bool ShouldSerializeAllowRowHeaderResize()
        {
            return this.allowRowHeaderResize != RowHeaderSizing.Horizontal;
        }

        /// <summary>
        /// Restores the AllowRowHeaderResize property to its default state.
        /// </summary>
        protected void ResetAllowRowHeaderResize()
        {
            this.AllowRowHeaderResize = RowHeaderSizing.Horizontal;
        }
        #endregion // AllowRowHeaderResize
                

        #region RowHeaderAreaSizeManager
        internal Infragistics.Win.UltraWinPivotGrid.Internal.RowHeaderAreaSizeManager RowHeaderAreaSizeManager
        {
            get
            {
                if (this.rowHeaderAreaSizeManager == null)
                {
                    this.rowHeaderAreaSizeManager = new Infragistics.Win.UltraWinPivotGrid.Internal.RowHeaderAreaSizeManager(this);
                }

                return this.rowHeaderAreaSizeManager;
            }
        }
        #endregion RowHeaderAreaSizeManager

        #region Miscellaneous Internal Properties

        internal int? RowAreaWidth
        {
            // Always null in this code.
            get { return null; }
        }

        internal UIElementBorderStyle BorderStyle
        {
            get { return UIElementBorderStyle.Solid; }
        }

        internal bool IsDesignMode
        {
            get { return this.DesignMode; }
        }

        private AsyncController Async
        {
            get
            {
                if (this.async == null)
                {
                    this.async = new AsyncController(this);
                }

                return this.async;
            }
        }

        internal Infragistics.Win.UltraWinPivotGrid.Internal.AxisItemCache AxisItemCache
        {
            get
            {
                // Returns null while caching is disabled. Callers must handle null and not assume
                // a cache exists.
                if (!this.PropertyCachingEnabled)
                    return null;

                if (this.axisItemCache == null)
                {
                    this.axisItemCache = new Infragistics.Win.UltraWinPivotGrid.Internal.AxisItemCache();
                }

                return this.axisItemCache;
            }
        }
        #endregion // Miscellaneous Internal Properties

        #region ActiveCell

        /// <summary>
        /// Gets or sets the active cell.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell ActiveCell
        {
            get
            {
                // The stored cell holds only indices. After a data refresh it may point past the
                // new rows or columns, so it is dropped lazily here instead of being returned
                // stale.
                if (this.activeCell != null && !this.Data.IsCellValid(this.activeCell))
                {
                    this.activeCell = null;
                    return null;
                }

                if (this.activeCell != null)
                    return this.Rows[this.activeCell.Row, true].Cells[this.activeCell.Column, true];

                return null;
            }
            set
            {
                this.SetActiveCellHelper(value, Infragistics.Win.UIActionNotification.UIAction.Unknown);
            }
        }

        /// <summary>
        /// Public cell objects are reduced to their row and column indices. Null clears without
        /// raising ActiveCellChanging or ActiveCellChanged.
        /// </summary>
        private bool SetActiveCellHelper(Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell cell, Infragistics.Win.UIActionNotification.UIAction action)
        {
            if (cell == null)
            {
                bool changed = this.activeCell != null;
                this.activeCell = null;
                return changed;
            }

            return this.SetActiveCellHelper(cell.Row.Index, cell.Column.Index, action);
        }

        internal bool SetActiveCellHelper(Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell cell, Infragistics.Win.UIActionNotification.UIAction action)
        {
            if (cell != null)
                return this.SetActiveCellHelper(cell.Row, cell.Column, action);

            return false;
        }

        /// <summary>
        /// row or col of -1 means "clear the active cell". Any other index must be a valid cell or
        /// ArgumentOutOfRangeException is thrown. A cancelled ActiveCellChanging leaves the current
        /// cell and returns false.
        /// </summary>
        internal bool SetActiveCellHelper(int row, int col, Infragistics.Win.UIActionNotification.UIAction uiAction, UltraPivotGridAction? action = null, bool dirtyUI = true)
        {
            bool changed = false;
            Data.PivotGridCell.SimpleCell cell = row == -1 || col == -1 ? null : new Data.PivotGridCell.SimpleCell(row, col);

            if (cell == null)
            {
                changed = this.activeCell == null;
                this.activeCell = null;
            }
            else
            {
                if (!this.Data.IsCellValid(cell))
                    throw new ArgumentOutOfRangeException("value");

                ActiveCellChangingEventArgs changingArgs = new ActiveCellChangingEventArgs(cell, this.Data, uiAction);
                this.RaiseEvent(UltraPivotGridEventIds.ActiveCellChanging, changingArgs);

                if (!changingArgs.Cancel)
                {
                    this.activeCell = cell;
                    ActiveCellChangedEventArgs changedArgs = new ActiveCellChangedEventArgs(cell, this.Data, uiAction);
                    this.RaiseEvent(UltraPivotGridEventIds.ActiveCellChanged, changedArgs);
                    changed = true;
                }

                // Only a real change that has not opted out with dirtyUI scrolls the cell into
                // view and repaints. Callers doing batch updates pass false to skip both.
                if (changed && dirtyUI)
                {
                    if (this.activeCell != null)
                    {
                        Internal.CellMap cellMap = new Internal.CellMap(this);
                        // BringIntoView returns null when the cell is already fully visible, so no
                        // scroll happens then.
                        Point? scrollPos = cellMap.BringIntoView(this.activeCell.Row, this.activeCell.Column, this.Metrics.CellAreaViewSize, this.ScrollManager.ScrollPosition, null);
                        if (scrollPos.HasValue)
                        {
                            this.ScrollManager.Scroll(scrollPos.Value, true);
                        }
                    }

                    this.UIElement.Dirty(true, false);
                }
            }

            return changed;
        }

        internal bool IsActive(Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell cell)
        {
            if (cell == null || this.activeCell == null)
                return false;

            return this.IsActiveCell(cell.Row, cell.Column);
        }

        internal bool IsActiveCell(int row, int column)
        {
            int activeRow = this.activeCell != null ? this.activeCell.Row : -1;
            int activeColumn = this.activeCell != null ? this.activeCell.Column : -1;
            return row == activeRow && column == activeColumn;
        }
        #endregion // ActiveCell

        #region ColumnHeaderAppearance

        /// <summary>
        /// Gets the object that holds a set of appearance settings that define the appearance of cells.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraPivotGrid_P_ColumnHeaderAppearance")]
        public PivotGridAxisItemHeaderAppearanceSet ColumnHeaderAppearance
        {
            get
            {
                if (null == this.columnHeaderAppearance)
                {
                    this.columnHeaderAppearance = new PivotGridAxisItemHeaderAppearanceSet();
                    this.columnHeaderAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.columnHeaderAppearance;
            }
        }

        /// <summary>
        /// Called when a ColumnHeaderAppearance subobject's property changes
        /// </summary>
        private void OnColumnHeaderAppearanceSubObjectPropChanged(PropChangeInfo propChange)
        {
            this.NotifyPropChange(PropertyIds.ColumnHeaderAppearance, propChange);
        }

        /// <summary>
        /// Returns true if the <see cref="ColumnHeaderAppearance"/> object has been allocated, otherwise returns false.
        /// </summary>
        protected internal bool ShouldSerializeColumnHeaderAppearance()
        {
            return null != this.columnHeaderAppearance && this.columnHeaderAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Frees the <see cref="ColumnHeaderAppearance"/> object so that it can be garbage collected. This method is intended for use by the designer, allowing it to restore the control to its default state.
        /// </summary>
        protected void ResetColumnHeaderAppearance()
        {
            if (this.columnHeaderAppearance != null)
                this.columnHeaderAppearance.Reset();
        }
        #endregion // ColumnHeaderAppearance

        #region DropAreaAppearance

        /// <summary>
        /// Gets the object that holds a set of appearance settings that define the appearance of drop area.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraPivotGrid_P_DropAreaAppearance")]
        public DropAreaAppearanceSet DropAreaAppearance
        {
            get
            {
                if (null == this.dropAreaAppearance)
                {
                    this.dropAreaAppearance = new DropAreaAppearanceSet();
                    this.dropAreaAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.dropAreaAppearance;
            }
        }

        /// <summary>
        /// Called when a DropAreaAppearance subobject's property changes
        /// </summary>
        private void OnDropAreaAppearanceSubObjectPropChanged(PropChangeInfo propChange)
        {
            this.NotifyPropChange(PropertyIds.DropAreaAppearance, propChange);
        }

        /// <summary>
        /// Returns true if the <see cref="DropAreaAppearance"/> object has been allocated, otherwise returns false.
        /// </summary>
        protected internal bool ShouldSerializeDropAreaAppearance()
        {
            return null != this.dropAreaAppearance && this.dropAreaAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Frees the <see cref="DropAreaAppearance"/> object so that it can be garbage collected. This method is intended for use by the designer, allowing it to restore the control to its default state.
        /// </summary>
        protected void ResetDropAreaAppearance()
        {
            if (this.dropAreaAppearance != null)
                this.dropAreaAppearance.Reset();
        }
        #endregion // DropAreaAppearance

        #region DropAreaItemAppearance

        /// <summary>
        /// Gets the object that holds a set of appearance settings that define the appearance of drop area item.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraPivotGrid_P_DropAreaItemAppearance")]
        public DropAreaItemAppearanceSet DropAreaItemAppearance
        {
            get
            {
                if (null == this.dropAreaItemAppearance)
                {
                    this.dropAreaItemAppearance = new DropAreaItemAppearanceSet();
                    this.dropAreaItemAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.dropAreaItemAppearance;
            }
        }

        /// <summary>
        /// Called when a DropAreaItemAppearance subobject's property changes
        /// </summary>
        private void OnDropAreaItemAppearanceSubObjectPropChanged(PropChangeInfo propChange)
        {
            this.NotifyPropChange(PropertyIds.DropAreaItemAppearance, propChange);
        }

        /// <summary>
        /// Returns true if the <see cref="DropAreaItemAppearance"/> object has been allocated, otherwise returns false.
        /// </summary>
        protected internal bool ShouldSerializeDropAreaItemAppearance()
        {
            return null != this.dropAreaItemAppearance && this.dropAreaItemAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Frees the <see cref="DropAreaItemAppearance"/> object so that it can be garbage collected. This method is intended for use by the designer, allowing it to restore the control to its default state.
        /// </summary>
        protected void ResetDropAreaItemAppearance()
        {
            if (this.dropAreaItemAppearance != null)
                this.dropAreaItemAppearance.Reset();
        }
        #endregion // DropAreaItemAppearance        
        
        #region FilterSelectorButtonAppearance

		/// <summary>
		/// Gets the Appearance settings used by filter selector's buttons.
		/// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraPivotGrid_P_FilterSelectorButtonAppearance")]
        public ButtonAppearanceSet FilterSelectorButtonAppearance
        {
			get
			{
                if (null == this.filterSelectorButtonAppearance)
                {
                    this.filterSelectorButtonAppearance = new ButtonAppearanceSet();
                    this.filterSelectorButtonAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.filterSelectorButtonAppearance;
			}
        }

        /// <summary>
        /// Returns true if the <see cref="FilterSelectorButtonAppearance"/> object has been allocated, otherwise returns false.
        /// </summary>
        protected internal bool ShouldSerializeFilterSelectorButtonAppearance()
        {
            return null != this.filterSelectorButtonAppearance && this.filterSelectorButtonAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Frees the <see cref="FilterSelectorButtonAppearance"/> object so that it can be garbage collected. This method is intended for use by the designer, allowing it to restore the control to its default state.
        /// </summary>
        protected void ResetFilterSelectorButtonAppearance()
        {
            if (this.filterSelectorButtonAppearance != null)
                this.filterSelectorButtonAppearance.Reset();
        }
		#endregion // FilterSelectorButtonAppearance

		#region FilterSelectorAppearance

        /// <summary>
		/// The appearance object whose properties are used to format the object.
		/// </summary>
		[LocalizedDescription("LD_UltraPivotGrid_P_FilterSelectorAppearance")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase FilterSelectorAppearance
		{
			get
			{
				if (null == this.filterSelectorAppearanceHolder)
				{
					this.filterSelectorAppearanceHolder = new AppearanceHolder();
					this.filterSelectorAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				if (null == this.filterSelectorAppearanceHolder.Collection)
					this.filterSelectorAppearanceHolder.Collection = this.Appearances;

				return this.filterSelectorAppearanceHolder.Appearance;
			}

			set
			{
				if (null == this.filterSelectorAppearanceHolder)
				{
					this.filterSelectorAppearanceHolder = new AppearanceHolder();
					this.filterSelectorAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				if (null == this.filterSelectorAppearanceHolder.Collection)
					this.filterSelectorAppearanceHolder.Collection = this.Appearances;

				if (value != this.filterSelectorAppearanceHolder.Appearance)
				{
					this.filterSelectorAppearanceHolder.Appearance = value;
					this.NotifyPropChange(PropertyIds.Appearance);
				}
			}
		}

		/// <summary>
		/// Indicates if the <see cref="FilterSelectorAppearance"/> property should be persisted.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected internal bool ShouldSerializeFilterSelectorAppearance()
		{
			return null != this.filterSelectorAppearanceHolder && this.filterSelectorAppearanceHolder.HasAppearance && this.filterSelectorAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Provides indication that the <see cref="FilterSelectorAppearance"/> property has been modified.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetFilterSelectorAppearance()
		{
			if (this.ShouldSerializeFilterSelectorAppearance())
			{
				this.filterSelectorAppearanceHolder.Reset();
				this.NotifyPropChange(PropertyIds.FilterSelectorAppearance);
			}
		}
		#endregion // FilterSelectorAppearance

        #region ShowToolTips

		/// <summary>
		/// Determines whether or not a pivot grid should display tip windows over objects in a pivot grid.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_ShowToolTips")]
		public bool ShowToolTips
		{
			get { return this.showToolTips; }
			set
			{
				if (value != this.showToolTips)
				{
					this.showToolTips = value;
					this.NotifyPropChange(PropertyIds.ShowToolTips);
				}
			}
		}

		/// <summary>
		/// Returns true if the ShowToolTips property should be serialized.
		/// </summary>
		protected bool ShouldSerializeShowToolTips()
		{
			return !this.showToolTips;
		}

		/// <summary>
		/// Resets the ShowToolTips property.
		/// </summary>
		protected void ResetShowToolTips()
		{
			this.ShowToolTips = true;
		}
        #endregion // ShowToolTips

        #region RowCellHotTrackingBehavior

		/// <summary>
		/// Determines the hot tracking behavior for cells in the row area. Default value is <b>CellHotTrackingBehavior.AllCells</b>.
		/// </summary>
		/// <seealso cref="SortIndicatorVisibility"/>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_RowCellHotTrackingBehavior")]
		public CellHotTrackingBehavior RowCellHotTrackingBehavior
		{
			get { return this.rowCellHotTrackingBehavior; }
			set
			{
				if (value != this.rowCellHotTrackingBehavior)
				{
					this.rowCellHotTrackingBehavior = value;
					this.NotifyPropChange(PropertyIds.RowCellHotTrackingBehavior);
				}
			}
		}

		/// <summary>
		/// Returns true if the RowCellHotTrackingBehavior property should be serialized.
		/// </summary>
		protected internal bool ShouldSerializeRowCellHotTrackingBehavior()
		{
            return this.rowCellHotTrackingBehavior != DefaultRowCellHotTrackingBehavior;
		}

		/// <summary>
		/// Restores the RowCellHotTrackingBehavior property to its default state.
		/// </summary>
		protected void ResetRowCellHotTrackingBehavior()
		{
			this.RowCellHotTrackingBehavior = DefaultRowCellHotTrackingBehavior;
		}
        #endregion // RowCellHotTrackingBehavior

        #region ColumnCellHotTrackingBehavior

		/// <summary>
		/// Determines the hot tracking behavior for cells in the column area. Default value is <b>CellHotTrackingBehavior.OneCell</b>.
		/// </summary>
		/// <seealso cref="SortIndicatorVisibility"/>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_ColumnCellHotTrackingBehavior")]
		public CellHotTrackingBehavior ColumnCellHotTrackingBehavior
		{
			get { return this.columnCellHotTrackingBehavior; }
			set
			{
				if (value != this.columnCellHotTrackingBehavior)
				{
					this.columnCellHotTrackingBehavior = value;
					this.NotifyPropChange(PropertyIds.ColumnCellHotTrackingBehavior);
				}
			}
		}

		/// <summary>
		/// Returns true if the ColumnCellHotTrackingBehavior property should be serialized.
		/// </summary>
		protected internal bool ShouldSerializeColumnCellHotTrackingBehavior()
		{
            return this.columnCellHotTrackingBehavior != DefaultColumnCellHotTrackingBehavior;
		}

		/// <summary>
		/// Restores the ColumnCellHotTrackingBehavior property to its default state.
		/// </summary>
		protected void ResetColumnCellHotTrackingBehavior()
		{
			this.ColumnCellHotTrackingBehavior = DefaultColumnCellHotTrackingBehavior;
		}
        #endregion // ColumnCellHotTrackingBehavior
                
        #region Appearances

        /// <summary>
        /// Gets the collection of user defined Appearance objects that can be associated with elements of the control.
        /// </summary>
        /// <value>An AppearancesCollection object that contains all of the user-defined appearance objects that are accessible to the control.</value>
        /// <remarks>
        /// <p class="body">
        /// The <b>Appearances</b> collection contains all of the user-defined appearance
        /// objects that are accessible to the control. The control will display the text
        /// within itself using the StyleSheets whose <see cref="Infragistics.Win.AppStyling.IStyleSheet.IsDefaultStyleSheet"/> is <b>True</b> to determine the formatting attributes.
        /// You can use appearances to specify the font attributes for banner text by adding
        /// one or more Appearance objects to the collection and setting their <see cref="AppearanceBase.FontData"/> properties.
        /// </p>
        /// <p class="note">
        /// <b>Note:</b> You can add appearances to the <b>Appearances</b> collection at design time by clicking the ellipses in the Appearances property
        /// of the Property Browser and using the Appearance Editor. See the User Guide for more information.
        /// </p>
        /// </remarks>
        /// <seealso cref="UltraPivotGrid.Appearance"/>
        /// <seealso cref="IImageListProvider"/>
        /// <seealso cref="ImageList"/>
        /// <seealso cref="AppearanceHolder"/>
        [LocalizedDescription("LD_UltraLiveTileView_P_Appearances")]
        [LocalizedCategory("LC_Appearance")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public AppearancesCollection Appearances
        {
            get
            {
                // AppearancesCollection gets no image list provider, so appearances in this
                // control carry no images.
                if (null == this.appearances)
                {
                    // Pass null for the image list provider since PivotGridAppearance doesn't support images.
                    //
                    this.appearances = new AppearancesCollection(null);
                    this.appearances.SubObjectPropChanged += this.SubObjectPropChangeHandler;

                }
                return this.appearances;
            }
        }

        /// <summary>
        /// Determines if the appearances collection needs to be persisted.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        protected bool ShouldSerializeAppearances()
        {
            return null != this.appearances && this.appearances.Count > 0;
        }

        /// <summary>
        /// Resets the control's appearance collection object.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public virtual void ResetAppearances()
        {
            // The handler is detached before the collection is dropped so a later change to it
            // cannot reach this control.
            if (null != this.appearances)
            {
                this.appearances.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                this.appearances = null;
            }
        }
        #endregion // Appearances

        #region EventManager

        /// <summary>
        /// Returns the event manager of the control.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public UltraPivotGridEventManager EventManager
        {
            get
            {
                if (this.eventManager == null)
                {
                    this.eventManager = new UltraPivotGridEventManager(this);
                }

                return this.eventManager;
            }
        }
        #endregion EventManager

        #region DataSource

        /// <summary>
		/// Gets or sets a OlapDataSource controlling data contained in UltraPivotGrid.
		/// </summary>
        [Editor("Infragistics.Win.Design.WinPivotGrid.OlapDataSourceEditor, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb",
                typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(OlapDataSourceTypeConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_DataSource")]
		public Infragistics.Olap.OlapDataSource DataSource
		{
			get { return ( this.dataSource ); }
			set { this.SetDataSource( value ); }
		}

		/// <summary>
		/// Returns whether the DataSource should be serialized.
		/// </summary>
		protected bool ShouldSerializeDataSource()
		{
			// Any non-null source is persisted.
			return ( this.dataSource != null );
		}

		/// <summary>
		/// Resets the DataSource property.
		/// </summary>
		protected void ResetDataSource()
		{
			this.DataSource = null;
		}

		internal Infragistics.Olap.Core.Data.Result Result
		{
			get 
			{
				Infragistics.Olap.OlapDataSource olapDataSource = this.DataSource;
				return null != olapDataSource ? olapDataSource.Result : null;
			}
		}

		internal Infragistics.Olap.OlapDataSource OlapData
		{
			get { return this.DataSource; }
		}

		internal Infragistics.Win.UltraWinPivotGrid.Data.PivotGridData Data
		{
			get 
			{
				// Data is rebuilt lazily after ResetData. DataVersion is bumped on each rebuild so
				// cached consumers can tell the data changed. It starts at Int32.MinValue so the
				// first build gives MinValue + 1.
				if (this.data == null)
				{
					this.dataVersion++;
					this.data = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridData(this.DataView);
				}

				return this.data;
			}
		}

        /// <summary>
        /// The active cell indices belong to the discarded data, so they are cleared with it.
        /// </summary>
        internal void ResetData()
        {
            this.data = null;
            this.activeCell = null;
        }

		internal int DataVersion
		{
			get { return this.dataVersion; }
		}

		/// <summary>
		/// Provides access to the <see cref="UltraPivotGridUIElement"/> and all its
		/// child elements
		/// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Infragistics.Win.UltraWinPivotGrid.UIElements.UltraPivotGridUIElement UIElement
		{
			get { return this.ControlUIElement as Infragistics.Win.UltraWinPivotGrid.UIElements.UltraPivotGridUIElement; }
		}

        /// <summary>
        /// Indicates whether UltraPivotGrid is currently updating the data source.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsDataSourceUpdating
        {
            get 
            {
                // False before any view exists.
                return this.view != null && this.view.IsDataSourceChangePending;
            }
        }

        internal bool IsDataSourceInitializing
        {
            get
            {
                return this.view != null && this.view.IsDataSourceInitializing;
            }
        }

        internal Infragistics.Win.UltraWinPivotGrid.UIElements.UltraPivotGridUIElement ControlElement
		{
			get { return this.ControlUIElement as Infragistics.Win.UltraWinPivotGrid.UIElements.UltraPivotGridUIElement; }
		}

		private Infragistics.Shared.SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if ( this.subObjectPropChangeHandler == null )
					this.subObjectPropChangeHandler = new Infragistics.Shared.SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );

				return this.subObjectPropChangeHandler;
			}
		}

		internal Infragistics.Win.UltraWinPivotGrid.Internal.ScrollManager ScrollManager
		{
			get
			{
				if ( this.scrollManager == null )
					this.scrollManager = new Infragistics.Win.UltraWinPivotGrid.Internal.ScrollManager( this );

				return this.scrollManager;
			}
		}

		internal Infragistics.Win.UltraWinPivotGrid.Data.OlapDataView DataView
		{
			get 
			{
				if (this.view == null)
				{
					this.view = new Infragistics.Win.UltraWinPivotGrid.Data.OlapDataView(this, this.OlapData);
				}

				return this.view;
			}
		}

		/// <summary>
		/// Returns the rows collection.
		/// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Infragistics.Win.UltraWinPivotGrid.Data.PivotGridRowsCollection Rows
		{
			get { return this.Data.Rows; }
		}

		/// <summary>
		/// Returns the columns collection.
		/// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Infragistics.Win.UltraWinPivotGrid.Data.PivotGridColumnsCollection Columns
		{
			get { return this.Data.Columns; }
		}
        #endregion // DataSource

        #region PropertyCachingEnabled

		/// <summary>
		/// Determines whether or not UltraPivotGrid caches calculated values. Default is <b>True</b>. You can clear the cached values using <seealso cref="ClearPropertyCache"/>.
		/// </summary>
		/// <remarks>
		/// <p class="note">
        /// <b>Note:</b> If the property is set to <b>True</b> performance is increased.
		/// </p>
		/// </remarks>
		/// <seealso cref="ClearPropertyCache"/>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_PropertyCachingEnabled")]
		public bool PropertyCachingEnabled
		{
			get { return this.propertyCachingEnabled; }
			set
			{
				if (value != this.propertyCachingEnabled)
				{
					this.propertyCachingEnabled = value;

					// Turning caching off clears all cached values so stale ones are not used if
					// caching is turned back on.
					if (!value)
                        this.ClearPropertyCache(true, true, true, true);

					this.NotifyPropChange(PropertyIds.PropertyCachingEnabled);
				}
			}
		}

		/// <summary>
		/// Returns true if the PropertyCachingEnabled property should be serialized.
		/// </summary>
		protected bool ShouldSerializePropertyCachingEnabled()
		{
			return !this.propertyCachingEnabled;
		}

		/// <summary>
		/// Resets the PropertyCachingEnabled property.
		/// </summary>
		protected void ResetPropertyCachingEnabled()
		{
			this.PropertyCachingEnabled = true;
		}

        /// <summary>
        /// Clears the cached property values.
        /// </summary>
        public void ClearPropertyCache(bool clearColumns = true, bool clearRows = true, bool clearCells = true, bool clearDropAreaItems = true)
        {
            // Each flag chooses which cache is cleared. The axis cache exists only once caching
            // has been used.
            if (this.axisItemCache != null)
                this.axisItemCache.ClearCache(clearColumns, clearRows, clearCells);

            if (clearDropAreaItems)
            {
                IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaBase> dropAreas = this.DropAreas;
                foreach (PivotGridDropAreaBase dropArea in dropAreas)
                {
                    dropArea.ClearItemPropertyCache();
                }
            }
        }
        #endregion // PropertyCachingEnabled

        #endregion

        #region Internal Properties

        /// <summary>
        /// Always yields all four areas in filter, measure, row, column order and creates any that
        /// do not exist yet.
        /// </summary>
        internal IEnumerable<PivotGridDropAreaBase> DropAreas
        {
            get
            {
                yield return this.FilterDropArea;
                yield return this.MeasureDropArea;
                yield return this.RowDropArea;
                yield return this.ColumnDropArea;
            }
        }
        #region FormatProvider

		/// <summary>
		/// Determines how values are formatted.
		/// </summary>
		/// <value>
		/// <p class="body">Values are formatted using the FormatValue event or the FormatProvider object that can format values according the the culture's rules.
		/// .NET classes that implement <see cref="System.IFormatProvider"/> interface include CultureInfo, NumberFormatInfo.</p>
		/// If <see cref="FormatProvider"/> is null, <see cref="CultureInfo.CurrentCulture"/> is used. Values are formatted using
		/// <see cref="PivotGridCell.ToString(System.IFormatProvider)"/> method.
		/// </value>
		/// <remarks>
		/// <p class="body">Use <see cref="PivotGridCell.Value"/>, <see cref="PivotGridCell"/> to determine
		/// value of a cell. Use <see cref="PivotGridCell.FormattedValue"/> or <see cref="PivotGridCell.ToString()"/>
		/// to get formatted representation of the value.
		/// </p>
		/// <p class="body">Column <see cref="PivotGridColumn.DataAppearance"/> also have <see cref="AppearanceBase.FormatInfo"/>
		/// property that can be override to customize the column formatting. Text column formats are overridden using <see cref="ITextFormatProvider"/>
		/// interface.
		/// </p>
		/// <p class="body">You can format text values on the client-side using <see cref="ITextFormatProvider"/>
		/// that you can assign to the <see cref="FormatProvider"/> property of a column's <see cref="PivotGridColumn.DataAppearance"/>.
		/// </p>
		/// <p class="body">The <see cref="UltraPivotGrid.FormatProvider"/> is the same as <see cref="UltraPivotGrid.Columns">grid's columns</see>
		/// and <see cref="PivotGridGroup"/> corresponds to MdmMember and each <see cref="PivotGridCell"/> corresponds to MdmCell.
		/// </p>
		/// <p class="body">
		/// <b>Important:</b> Setting a format provider and <see cref="UltraPivotGrid.UseServerFormat"/> may conflict each other if the processor query terminates abruptly due to any unknown reasons. Setting a format provider will format the cell regardless of whether the query was successful or not. This however causes issues if the query is broken as the values in the grid cannot be formatted and would inevitably throw exceptions.
		/// </p>
		/// </remarks>
		[Editor(typeof(Infragistics.Win.UltraWinPivotGrid.FormatProviderEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		[TypeConverter(typeof(Infragistics.Win.UltraWinPivotGrid.FormatProviderTypeConverter))]
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_FormatProvider")]
		public System.IFormatProvider FormatProvider
		{
			get 
			{
				// With no explicit provider, the current culture at the time of the call is
				// returned. It is not stored, so the getter follows later culture changes and
				// ShouldSerialize stays false.
				if (this.formatProvider == null)
				{
					IFormatProvider formatProvider = CultureInfo.CurrentCulture;
					return formatProvider;
				}
				else
				{
					return this.formatProvider; 
				}
			}
			set
			{
				if (value != this.formatProvider)
				{
					this.formatProvider = value;
                    this.NotifyPropChange(PropertyIds.FormatProvider);
				}
			}
		}

		/// <summary>
		/// Returns true if the FormatProvider property should be serialized.
		/// </summary>
		protected bool ShouldSerializeFormatProvider()
		{
			return null != this.formatProvider;
		}

		/// <summary>
		/// Resets the FormatProvider property.
		/// </summary>
		protected void ResetFormatProvider()
		{
			this.FormatProvider = null;
		}
		#endregion // FormatProvider

        #region UseServerFormat

        /// <summary>
        /// Determines whether the values are formatted on the server based on the named properties defined the metadata of the catalog. Default is <b>True</b>.
        /// </summary>
        /// <remarks>
        /// <p class="body"> If 'True', the data will be formatted on the server so that the property values will reflect the formatted values in the pivot grid cells. If 'False' then the property values will be the values before formatting and it is expected the user will perform the formatting. </p>
        /// <p class="note"> 
        /// <b>Note:</b> The setting of this property will be ignored when consuming a non-compliant XMLA data source.
        /// </p>
        /// <p class="body">
        /// <b>Important:</b> Setting a format provider and this property may conflict each other if the processor query terminates abruptly due to any unknown reasons. Setting a format provider will format the cell regardless of whether the query was successful or not. This however causes issues if the query is broken as the values in the grid cannot be formatted and would inevitably throw exceptions.
        /// </p>
        /// </remarks>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraPivotGrid_P_UseServerFormat")]
        public bool UseServerFormat
        {
            get { return this.useServerFormat; }
            set
            {
                if (value != this.useServerFormat)
                {
                    this.useServerFormat = value;
                    this.NotifyPropChange(PropertyIds.UseServerFormat);
                }
            }
        }

        /// <summary>
        /// Returns true if the UseServerFormat property should be serialized.
        /// </summary>
        protected bool ShouldSerializeUseServerFormat()
        {
            return !this.useServerFormat;
        }

        /// <summary>
        /// Resets the UseServerFormat property to its default state.
        /// </summary>
        protected void ResetUseServerFormat()
        {
            this.UseServerFormat = true;
        }

        #endregion // UseServerFormat

        #region SortedColumns

        /// <summary>
        /// Determines which columns are sorted.
        /// </summary>
        /// <remarks>
        /// <p class="body">Use this property to add or remove columns from the list of sorted column. Use <see cref="PivotGridColumn.SortedIndex"/>, <see cref="PivotGridColumn.SortComparison"/>
        /// and <see cref="PivotGridColumn.SortDirection"/> properties to update sorting details of individual columns.
        /// </p>
        /// </remarks>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Infragistics.Win.UltraWinPivotGrid.SortedColumnsCollection SortedColumns
        {
            get
            {
                // The collection is created once. Every later access reloads it from cache, so
                // reading this property can have side effects.
                if (this.sortedColumns == null)
                {
                    this.sortedColumns = new SortedColumnsCollection(this);
                    this.sortedColumns.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }
                else
                {
                    this.sortedColumns.InitializeFromCache();
                }

                return this.sortedColumns;
            }
        }
        #endregion SortedColumns

        #region SortIndicatorVisibility

        /// <summary>
        /// Determines the visibility of sort indicators shown in column headers. Default value is <b>SortIndicatorVisibility.MouseOverWhenNotSorted</b>.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraPivotGrid_P_SortIndicatorVisibility")]
        public SortIndicatorVisibility SortIndicatorVisibility
        {
            get { return this.sortIndicatorVisibility; }
            set
            {
                if (value != this.sortIndicatorVisibility)
                {
                    this.sortIndicatorVisibility = value;
                    this.NotifyPropChange(PropertyIds.SortIndicatorVisibility);
                }
            }
        }

        /// <summary>
        /// Returns true if the SortIndicatorVisibility property should be serialized.
        /// </summary>
        protected bool ShouldSerializeSortIndicatorVisibility()
        {
            return this.sortIndicatorVisibility != DefaultSortIndicatorVisibility;
        }

        /// <summary>
        /// Resets the SortIndicatorVisibility property.
        /// </summary>
        protected void ResetSortIndicatorVisibility()
        {
            this.SortIndicatorVisibility = DefaultSortIndicatorVisibility;
        }
        #endregion // SortIndicatorVisibility

        #region Selection

        /// <summary>
        /// Returns the selection collection.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_Selection")]
        public Selection Selection
        {
            get
            {
                if (this.selection == null)
                {
                    this.selection = new Selection(this);
                    this.selection.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.selection;
            }
        }

        /// <summary>
        /// Determines if the selection collection should be serialized at design time.
        /// </summary>
        protected bool ShouldSerializeSelection()
        {
            return null != this.selection && this.selection.ShouldSerialize();
        }

        /// <summary>
        /// Removes the selection collection.
        /// </summary>
        protected void ResetSelection()
        {
            if (this.selection != null)
                this.selection.Reset();
        }
        #endregion // Selection

        #region HotTrackContext

        internal object HotTrackContext
        {
            // While another pivot grid is dragging over this one, hot tracking is suppressed by
            // reporting no context.
            get 
            {
                // Do not raise hottracking events when dragging to another pivotgrid
                if (null != this.externalDragManager && this.externalDragManager.IsDragging)
                {
                    return null;
                }                
                return this.hotTrackContext; 
            }
            set { this.hotTrackContext = value; }
        }
        #endregion // HotTrackContext

        #region FilterDropArea

		/// <summary>
		/// Returns the filter drop area.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_FilterDropArea")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public FilterDropArea FilterDropArea
		{
			get
			{
				if (this.filterDropArea == null)
				{
					this.filterDropArea = new FilterDropArea(this);
					this.filterDropArea.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.filterDropArea;
			}
		}

		/// <summary>
		/// Determines if the FilterDropArea collection should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeFilterDropArea()
		{
			return null != this.filterDropArea && this.filterDropArea.ShouldSerialize();
		}

		/// <summary>
		/// Removes the FilterDropArea collection.
		/// </summary>
		protected void ResetFilterDropArea()
		{
			if (this.filterDropArea != null)
				this.filterDropArea.Reset();
		}
		#endregion // FilterDropArea

		#region MeasureDropArea

        /// <summary>
		/// Returns the measure drop area.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_MeasureDropArea")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public MeasureDropArea MeasureDropArea
		{
			get
			{
				if (this.measureDropArea == null)
				{
					this.measureDropArea = new MeasureDropArea(this);
					this.measureDropArea.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.measureDropArea;
			}
		}

		/// <summary>
		/// Determines if the MeasureDropArea collection should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeMeasureDropArea()
		{
			return null != this.measureDropArea && this.measureDropArea.ShouldSerialize();
		}

		/// <summary>
		/// Removes the MeasureDropArea collection.
		/// </summary>
		protected void ResetMeasureDropArea()
		{
			if (this.measureDropArea != null)
				this.measureDropArea.Reset();
		}
		#endregion // MeasureDropArea

        #region RowDropArea

		/// <summary>
		/// Returns the row drop area.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_RowDropArea")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RowDropArea RowDropArea
		{
			get
			{
				if (this.rowDropArea == null)
				{
					this.rowDropArea = new RowDropArea(this);
					this.rowDropArea.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.rowDropArea;
			}
		}

		/// <summary>
		/// Determines if the RowDropArea collection should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeRowDropArea()
		{
			return null != this.rowDropArea && this.rowDropArea.ShouldSerialize();
		}

		/// <summary>
		/// Removes the RowDropArea collection.
		/// </summary>
		protected void ResetRowDropArea()
		{
			if (this.rowDropArea != null)
				this.rowDropArea.Reset();
		}
		#endregion // RowDropArea

		#region ColumnDropArea

		/// <summary>
		/// Returns the column drop area.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraPivotGrid_P_ColumnDropArea")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ColumnDropArea ColumnDropArea
		{
			get
			{
				if (this.columnDropArea == null)
				{
					this.columnDropArea = new ColumnDropArea(this);
					this.columnDropArea.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.columnDropArea;
			}
		}

		/// <summary>
		/// Determines if the ColumnDropArea collection should be serialized at design time.
		/// </summary>
		protected bool ShouldSerializeColumnDropArea()
		{
			return null != this.columnDropArea && this.columnDropArea.ShouldSerialize();
		}

		/// <summary>
		/// Removes the ColumnDropArea collection.
		/// </summary>
		protected void ResetColumnDropArea()
		{
			if (this.columnDropArea != null)
				this.columnDropArea.Reset();
		}
		#endregion // ColumnDropArea
        
        #region ColumnHeaderClickAction

        /// <summary>
        /// Specifies the action when clicking on a group or field.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraPivotGrid_P_ColumnHeaderClickAction")]
        public ColumnHeaderClickAction ColumnHeaderClickAction
        {
            get { return this.columnHeaderClickAction; }
            set
            {
                if (value != this.columnHeaderClickAction)
                {
                    this.columnHeaderClickAction = value;
                    this.NotifyPropChange(PropertyIds.ColumnHeaderClickAction);
                }
            }
        }

        /// <summary>
        /// Returns true if the ColumnHeaderClickAction property should be serialized.
        /// </summary>
        protected bool ShouldSerializeColumnHeaderClickAction()
        {
            return this.columnHeaderClickAction != DefaultColumnHeaderClickAction;
        }

        /// <summary>
        /// Resets the ColumnHeaderClickAction property.
        /// </summary>
        protected void ResetColumnHeaderClickAction()
        {
            this.ColumnHeaderClickAction = DefaultColumnHeaderClickAction;
        }
        #endregion // ColumnHeaderClickAction

        #region CellClickAction

        /// <summary>
        /// Specifies the action when clicking on a cell.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraPivotGrid_P_CellClickAction")]
        public CellClickAction CellClickAction
        {
            get { return this.cellClickAction; }
            set
            {
                if (value != this.cellClickAction)
                {
                    this.cellClickAction = value;
                    this.NotifyPropChange(PropertyIds.CellClickAction);
                }
            }
        }

        /// <summary>
        /// Returns true if the CellClickAction property should be serialized.
        /// </summary>
        protected bool ShouldSerializeCellClickAction()
        {
            return this.cellClickAction != DefaultCellClickAction;
        }

        /// <summary>
        /// Resets the CellClickAction property.
        /// </summary>
        protected void ResetCellClickAction()
        {
            this.CellClickAction = DefaultCellClickAction;
        }
        #endregion // CellClickAction

        #region AppearanceManager
        internal Infragistics.Win.UltraWinPivotGrid.Internal.AppearanceManager AppearanceManager
        {
            get
            {
                if (this.appearanceManager == null)
                {
                    this.appearanceManager = new Infragistics.Win.UltraWinPivotGrid.Internal.AppearanceManager(this);                    
                }

                return this.appearanceManager;
            }
        }
        #endregion AppearanceManager

        #region Metrics
        internal Infragistics.Win.UltraWinPivotGrid.Internal.Metrics Metrics
        {
            get
            {
                if (this.metrics == null)
                {
                    this.metrics = new Infragistics.Win.UltraWinPivotGrid.Internal.Metrics(this);
                }

                return this.metrics;
            }
        }
        #endregion Metrics

        #endregion // Internal Properties

        #endregion // Properties

        internal bool IsUILocked
        {
            get 
            {
                // UI actions are locked during both initial loading and later pending updates.
                return this.IsDataSourceInitializing || this.IsDataSourceUpdating;
            }
        }

        #region PivotGridStates

        /// <summary>
        /// Returns the state.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public UltraPivotGridStates CurrentState
        {
            get
            {
                UltraPivotGridStates states = UltraPivotGridStates.None;
                
                if (this.IsDataSourceInitializing || this.IsDataSourceUpdating)
                    states |= UltraPivotGridStates.UpdatingDataSource;

                // State flags come from the active cell's position. On a single-row grid row 0 is
                // reported as first, never as last, because of the else.
                if (this.activeCell != null)
                {
                    states |= UltraPivotGridStates.ActiveCell;
                    // Reading Rows here may build Data.
                    int lastRowIndex = this.Rows.Count - 1;
                    int lastColumnIndex = this.Columns.Count - 1;

                    if (this.activeCell.Row == 0)
                        states |= UltraPivotGridStates.ActiveCellOnFirstRow;
                    else if (this.activeCell.Row == lastRowIndex)
                        states |= UltraPivotGridStates.ActiveCellOnLastRow;

                    if (this.activeCell.Column == 0)
                        states |= UltraPivotGridStates.ActiveCellInFirstColumn;
                    else if (this.activeCell.Column == lastColumnIndex)
                        states |= UltraPivotGridStates.ActiveCellInLastColumn;

                    bool allowSelectedCellsToBeDeselected;
                    bool allowMultiSelect;
                    if (this.Selection.CanSelectCell(this.activeCell.Row, this.activeCell.Column, ModifierKeys, out allowSelectedCellsToBeDeselected, out allowMultiSelect))
                    {
                        states |= UltraPivotGridStates.ActiveCellSupportsSelection;
                        if ( allowMultiSelect )
                            states |= UltraPivotGridStates.ActiveCellSupportsMultiSelect;
                    }
                }

                if (this.IsFilterSelectorOpen)
                    states |= UltraPivotGridStates.FilterSelectorOpen;
                    
                return states;
            }
        }
        #endregion PivotGridStates

        #region KeyActionMappings

        /// <summary>
        /// Returns the key action mappings.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public UltraPivotGridKeyActionMappings KeyActionMappings
        {
            get 
            {
                if (this.keyActionMappings == null)
                    this.keyActionMappings = new UltraPivotGridKeyActionMappings();

                return this.keyActionMappings;
            }
        }
        #endregion KeyActionMappings

        #region DataSourceUpdatingEffects

        /// <summary>
        /// Specifies the UI indications for when the possible pending data source operation has been detected by UltraPivotGrid. Default value is <see cref="DataSourceUpdatingEffects.AppearancesAndIndicator"/>.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraPivotGrid_P_DataSourceUpdatingEffects")]
        public DataSourceUpdatingEffects DataSourceUpdatingEffects
        {
            get { return this.dataSourceUpdatingEffects; }
            set
            {
                if (value != this.dataSourceUpdatingEffects)
                {
                    this.dataSourceUpdatingEffects = value;
                    this.NotifyPropChange(PropertyIds.DataSourceUpdatingEffects);
                }
            }
        }

        /// <summary>
        /// Returns true if the DataSourceUpdatingEffects property should be serialized.
        /// </summary>
        protected bool ShouldSerializeDataSourceUpdatingEffects()
        {
            return this.dataSourceUpdatingEffects != DataSourceUpdatingEffects.AppearancesAndIndicator;
        }

        /// <summary>
        /// Resets the DataSourceUpdatingEffects property.
        /// </summary>
        protected void ResetDataSourceUpdatingEffects()
        {
            this.DataSourceUpdatingEffects = DataSourceUpdatingEffects.AppearancesAndIndicator;
        }

        internal bool ShowBusyIndicator
        {
            get 
            {
                // Each effect is a separate flag bit. AppearancesAndIndicator, the default, turns
                // on both ShowBusyIndicator and ApplyUpdatingAppearances.
                return (this.dataSourceUpdatingEffects & Infragistics.Win.UltraWinPivotGrid.DataSourceUpdatingEffects.ShowIndicator) ==
                    Infragistics.Win.UltraWinPivotGrid.DataSourceUpdatingEffects.ShowIndicator;
            }
        }

        internal bool ApplyUpdatingAppearances
        {
            get 
            { 
                return (this.dataSourceUpdatingEffects & Infragistics.Win.UltraWinPivotGrid.DataSourceUpdatingEffects.Appearances) ==
                    Infragistics.Win.UltraWinPivotGrid.DataSourceUpdatingEffects.Appearances;
            }
        }

        #endregion DataSourceUpdatingEffects

        #region AllowRowHeaderResize

        /// <summary>
        /// Specifies the width of the specified column in the row header area.
        /// </summary>
        /// <param name="columnIndex">0-based index of the column in the row header area.</param>
        /// <param name="value">New pixel width of the column.</param>
        /// <exception cref="ArgumentOutOfRangeException">value is negative integer.</exception>
        /// <exception cref="IndexOutOfRangeException">columnIndex is negative integer.</exception>
        public void SetRowHeaderColumnWidth(int columnIndex, int value)
        {
            // columnIndex is checked for negatives only here. The upper bound is left to
            // RowHeaderAreaSizeManager.
            if (columnIndex < 0)
                throw new IndexOutOfRangeException();

            if (value < 0)
                throw new ArgumentOutOfRangeException("value");

            // A width of 0 is stored as null, which reverts that row header column to its default
            // width.
            this.RowHeaderAreaSizeManager.SetColumnWidth(columnIndex, value > 0 ? value : null as int?);

            if (this.DataView != null)
            {
                this.DataView.ResetSizeAndPositionInfo(false);
            }

            this.UIElement.Dirty(true, true);
        }

        /// <summary>
        /// Reverts to using the default widths for all columns in the row header area.
        /// </summary>
        public void ResetAllRowHeaderColumnWidths()
        {
            // If no widths were ever set there is no manager and nothing to reset, so no repaint
            // is triggered.
            if (this.rowHeaderAreaSizeManager != null)
            {
                this.rowHeaderAreaSizeManager.ResetWidths();

                if (this.DataView != null)
                {
                    this.DataView.ResetSizeAndPositionInfo(false);
                }

                this.UIElement.Dirty(true, true);
            }
        }

        #endregion AllowRowHeaderResize

        private void DirtyDropAreaCalculatedSizes()
        {
            IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaBase> dropAreas = this.DropAreas;
            foreach (PivotGridDropAreaBase dropArea in dropAreas)
            {
                dropArea.DirtyCalculatedSizes();
            }
        }
        #region GetFilterSelector
        internal Infragistics.Win.UltraWinPivotGrid.FilterSelector.FilterSelector GetFilterSelector(PivotGridDropAreaFilterableItem item)
        {
            // The filter selector is shared by all items. While it is showing one item, requests
            // for a different item return null, so only one is open at a time.
            if (this.filterSelector == null)
            {
                this.filterSelector = new Infragistics.Win.UltraWinPivotGrid.FilterSelector.FilterSelector();
            }

            // When it is closed, CurrentItem is expected to be null so any item can take the
            // selector.
            PivotGridDropAreaFilterableItem currenlyShowingItem = this.filterSelector.CurrentItem;
            if (currenlyShowingItem != null && item != currenlyShowingItem)
                return null;

            return this.filterSelector;
        }

        internal bool IsFilterSelectorOpen
        {
            get
            {
                return this.filterSelector != null ? this.filterSelector.IsOpen : false;
            }
        }

        #endregion // GetFilterSelector

        #region PerformAction
        /// <summary>
        /// Performs a predefined action on the UltraPivotGrid.
        /// </summary>
        /// <param name="action">Specifies the action as defined by <see cref="UltraPivotGridAction"/> enum.</param>
        /// <param name="uiAction">Value of <see cref="Infragistics.Win.UIActionNotification.UIAction"/> enum. The default is <b>UIAction.Unknown</b> which is treated as <b>UIAction.Mouse</b>.</param>
        /// <returns>Returns <b>True</b> if the action was successfully carried out.</returns>
        public bool PerformAction(UltraPivotGridAction action, Infragistics.Win.UIActionNotification.UIAction uiAction = Infragistics.Win.UIActionNotification.UIAction.Unknown)
        {
            return this.PerformActionHelper(action, uiAction);
        }

        /// <summary>
        /// Performs a predefined action on the UltraPivotGrid.
        /// </summary>
        /// <param name="action">Specifies the action as defined by <see cref="UltraPivotGridAction"/> enum.</param>
        /// <param name="shift">Indicates whether the shift modifier key is pressed.</param>
        /// <param name="control">Indicates whether the control modifier key is pressed.</param>
        /// <returns>Returns <b>True</b> if the action was successfully carried out.</returns>
        public bool PerformKeyAction(UltraPivotGridAction action, bool shift, bool control)
        {
            return this.PerformActionHelper(action, Infragistics.Win.UIActionNotification.UIAction.KeyboardNavigation, shift, control);
        }

        internal bool PerformActionHelper(UltraPivotGridAction action, Infragistics.Win.UIActionNotification.UIAction uiAction, bool shift = false, bool control = false)
        {
            // While the data source is initializing or updating, every action except CancelUpdate
            // is refused, so the user can still abort a long query.
            if ( this.IsUILocked && UltraPivotGridAction.CancelUpdate != action )
                return false;

            Infragistics.Olap.OlapDataSource ds = this.OlapData;

            bool ret = false;
            Data.PivotGridCell.SimpleCell activeCell = null;
            Data.PivotGridCell.SimpleCell selectCell = null;
            Selection.CellSelectableItem pivotItem = null;

            // On an empty grid these indices are -1, and -1 also stands for "no active cell" in
            // row and column below.
            int lastRowIndex = this.Rows.Count - 1;
            int lastColumnIndex = this.Columns.Count - 1;
            int row = null != this.activeCell ? this.activeCell.Row : -1;
            int column = null != this.activeCell ? this.activeCell.Column : -1;

            bool addSelectedCell = true;
            bool setPivotItem = false;

            switch (action)
            {
                case UltraPivotGridAction.ActivateFirstCell:
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(0, 0);
                    selectCell = activeCell;
                    setPivotItem = true;
                    ret = true;
                    break;
                case UltraPivotGridAction.ActivateFirstCellOnRow:
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row, 0);
                    selectCell = activeCell;
                    setPivotItem = true;
                    ret = true;
                    break;
                case UltraPivotGridAction.ActivateLastCell:
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(lastRowIndex, lastColumnIndex);
                    selectCell = activeCell;
                    setPivotItem = true;
                    ret = true;
                    break;
                case UltraPivotGridAction.ActivateLastCellOnRow:
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row, lastColumnIndex);
                    selectCell = activeCell;
                    setPivotItem = true;
                    ret = true;
                    break;
                case UltraPivotGridAction.ActivateCellLeft:
                case UltraPivotGridAction.ActivateCellLeftNoSelect:
                    if (null == this.activeCell)
                        return false;
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row, column - 1);
                    if (action == UltraPivotGridAction.ActivateCellLeft)
                    {
                        selectCell = activeCell;
                        setPivotItem = true;
                    }
                    ret = true;
                    break;
                case UltraPivotGridAction.ActivateCellRight:
                case UltraPivotGridAction.ActivateCellRightNoSelect:
                    if (null == this.activeCell)
                        return false;
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row, column + 1);
                    if (action == UltraPivotGridAction.ActivateCellRight)
                    {
                        selectCell = activeCell;
                        setPivotItem = true;
                    }
                    ret = true;
                    break;
                case UltraPivotGridAction.ActivateCellUp:
                case UltraPivotGridAction.ActivateCellUpNoSelect:
                    if (null == this.activeCell)
                        return false;
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row - 1, column);
                    if (action == UltraPivotGridAction.ActivateCellUp)
                    {
                        selectCell = activeCell;
                        setPivotItem = true;
                    }
                    ret = true;
                    break;
                case UltraPivotGridAction.ActivateCellDown:
                case UltraPivotGridAction.ActivateCellDownNoSelect:
                    if (null == this.activeCell)
                        return false;
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row + 1, column);
                    if (action == UltraPivotGridAction.ActivateCellDown)
                    {
                        selectCell = activeCell;
                        setPivotItem = true;
                    }
                    ret = true;
                    break;
                case UltraPivotGridAction.InvertActiveCellSelectedStateClearExisting:
                case UltraPivotGridAction.InvertActiveCellSelectedState:
                    if (null == this.activeCell)
                        return false;
                    // The ClearExisting variant clears other cells only when it selects.
                    // Unselecting removes just this cell.
                    bool clearExisting = UltraPivotGridAction.InvertActiveCellSelectedStateClearExisting == action;
                    bool isCellSelected = this.Selection.IsCellSelected(this.activeCell.Row, this.activeCell.Column);
                    if (isCellSelected)
                    {
                        this.Selection.Cells.Remove(this.activeCell.Row, this.activeCell.Column, uiAction);
                    }
                    else
                    {
                        this.Selection.Cells.Add(this.activeCell.Row, this.activeCell.Column, uiAction, clearExisting);
                    }
                    ret = true;
                    break;
                case UltraPivotGridAction.ExtendCellSelectionLeft:
                    // Extend actions do not check for an active cell. With none, row and column
                    // are -1, and the -1 to ±1 step makes a cell that the bounds check below
                    // rejects, except for Right and Down from (-1,-1) moving into row or column 0.
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row, column - 1);
                    pivotItem = new Selection.CellSelectableItem(activeCell.Row, activeCell.Column, this);
                    addSelectedCell = false;
                    ret = true;
                    break;
                case UltraPivotGridAction.ExtendCellSelectionRight:
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row, column + 1);
                    pivotItem = new Selection.CellSelectableItem(activeCell.Row, activeCell.Column, this);
                    addSelectedCell = false;
                    ret = true;
                    break;
                case UltraPivotGridAction.ExtendCellSelectionUp:
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row - 1, column);
                    pivotItem = new Selection.CellSelectableItem(activeCell.Row, activeCell.Column, this);
                    addSelectedCell = false;
                    ret = true;
                    break;
                case UltraPivotGridAction.ExtendCellSelectionDown:
                    activeCell = new Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.SimpleCell(row + 1, column);
                    pivotItem = new Selection.CellSelectableItem(activeCell.Row, activeCell.Column, this);
                    addSelectedCell = false;
                    ret = true;
                    break;
                case UltraPivotGridAction.CloseFilterSelectorDiscardChanges:
                    if (this.filterSelector != null && this.filterSelector.IsOpen)
                    {
                        // DialogResult is set before the close so the filter selector treats this
                        // as a discard.
                        this.filterSelector.DialogResult = DialogResult.Cancel;
                        DropDownManager.CloseDropDown(this);
                    }
                    break;
                case UltraPivotGridAction.PageUp:
                case UltraPivotGridAction.PageDown:
                    // Page moves scroll by one LargeChange and fall back to horizontal only when
                    // vertical scrolling is disabled. The active cell does not move.
                    int dir = UltraPivotGridAction.PageDown == action ? 1 : -1;
                    Internal.ScrollManager sm = this.ScrollManager;
                    if (sm.VScroll.Enabled)
                    {
                        sm.Scroll(Orientation.Vertical, sm.VScroll.LargeChange * dir, true);
                    }
                    else if (sm.HScroll.Enabled)
                    {
                        sm.Scroll(Orientation.Horizontal, sm.HScroll.LargeChange * dir, true);
                    }
                    break;
                case UltraPivotGridAction.CancelUpdate:
                    if (null != ds)
                    {
                        ds.CancelUpdate();
                    }
                    break;

                default:
                    break;
            }

            // Every action funnels into this one bounds check. Moves off any edge (row or column
            // below 0, or past the last index) and actions on an empty grid (last index -1) are
            // dropped here, while the action still returns true.
            if (null != activeCell && activeCell.Row >= 0 && activeCell.Row <= lastRowIndex && activeCell.Column >= 0 && activeCell.Column <= lastColumnIndex)
            {
                // The pivot item is reset only for plain moves. Extend actions keep the old pivot
                // so the range grows from the anchor set by the last plain move.
                if (setPivotItem)
                    this.pivotItem = new Selection.CellSelectableItem(activeCell.Row, activeCell.Column, this);

                // The active cell is set before the selection changes, so ActiveCellChanging
                // handlers see the old selection.
                this.SetActiveCellHelper(activeCell, uiAction);

                // A plain move adds the new cell and replaces the selection (addSelectedCell is
                // true). CanSelectCell uses the live modifier keys, not the shift and control
                // arguments.
                if (null != selectCell && this.Selection.CanSelectCell(selectCell.Row, selectCell.Column, ModifierKeys))
                    this.Selection.Cells.Add(selectCell.Row, selectCell.Column, uiAction, addSelectedCell);

                // The range runs from the new cell back to the anchor and clears the existing
                // selection first. If no anchor was ever set, this.pivotItem is null here.
                if (null != pivotItem)
                    pivotItem.SelectRange(this.pivotItem, true, uiAction);
            }

            return ret;
        }

        /// <summary>
        /// Overridden. Determines whether the specified key is the input key.
        /// </summary>
        protected override bool IsInputKey(System.Windows.Forms.Keys keyData)
        {
            // Keys mapped for the current state are taken as input keys so that the form does not
            // consume them, for example for dialog navigation.
            if (this.KeyActionMappings.IsKeyMapped(keyData, (long)this.CurrentState))
                return true;

            return base.IsInputKey(keyData);
        }

        #endregion Public Methods

        #region SetDataSource

		/// <summary>
		/// Associates the specified OLAP data source with the UltraPivotGrid.
		/// </summary>
		/// <param name="dataSource">Any OlapDataSource class.</param>
		public void SetDataSource(Infragistics.Olap.OlapDataSource dataSource)
		{
			// Assigning the same source again is a no-op. It does not reinitialize the view.
			if (dataSource != this.dataSource)
			{
				Infragistics.Olap.OlapDataSource olapDataSource = null;

				if ( null != dataSource )
				{
					olapDataSource = dataSource;
					if ( null == olapDataSource )
						throw new NotSupportedException(SR.GetString("Exception_NonOLAPDataSource"));
				}

				// The old view is disposed before the new source is stored so it stops listening
				// to the previous data source.
				if ( null != this.view )
				{
					this.view.Dispose( );
					this.view = null;
				}

				this.dataSource = dataSource;
				// The getter creates the new view bound to the new source.
				Data.OlapDataView dataView = this.DataView;

				// Before the first paint, initialization is deferred to OnPaint. In the designer
				// the view is never initialized from here.
				if ( this.hasPainted && ! this.DesignMode )
				{
					this.view.Initialize( );
				}
			}
		}
        #endregion SetDataSource

        #region Base Class Overrides

        /// <summary>
        /// Invoked when the control's visibility is changed.
        /// </summary>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);

            if (null != this.controlElement)
            {
                this.controlElement.DirtyChildElements();
                this.controlElement.VerifyChildElements();
            }
        }

        #region ElementFromPoint
        internal UIElement ElementFromPoint(Point point, Type type, bool includeDerived = false)
        {
            UIElement root = this.ControlElement;

            // With a null type, the deepest hit element is returned. Otherwise it returns the
            // nearest ancestor whose type matches exactly, or one derived from it when
            // includeDerived is set.
            for (UIElement element = null != root ? root.ElementFromPoint(point) : null; null != element; element = element.Parent)
            {
                Type et = element.GetType();
                if (null == type || et == type)
                    return element;

                if (null != type && includeDerived && et.IsSubclassOf(type))
                    return element;
            }

            return null;
        }
        #endregion ElementFromPoint
        #region OnSubObjectPropChanged

        private void OnSubObjectPropChanged(PropChangeInfo pci)
        {
            // Changes with no source are dropped without raising PropertyChanged.
            object source = null != pci ? pci.Source : null;
            if (null == source)
                return;

            PropertyIds propId = PropertyIds.None;

            // Identifies which owned sub-object changed and wraps the change in a PropChangeInfo
            // for this control under that id. Changes from unrecognised sources are forwarded
            // unwrapped.
            if (source == this.selection)
            {
                propId = PropertyIds.Selection;
            }
            else if (source == this.sortedColumns)
            {
                propId = PropertyIds.SortedColumns;

                // Dirty the view's sort comparison delegate
                if (this.view != null)
                    this.view.DirtySort();
            }
            else if (this.appearanceHolder != null && this.appearanceHolder.HasAppearance && source == this.appearanceHolder.Appearance)
            {
                propId = PropertyIds.Appearance;
                // false means the change came from the appearance, so the appearance's back colour
                // is copied to the control and not the other way round.
                this.SyncBackColor(false);
            }
            else if (source == this.cellAppearance)
            {
                propId = PropertyIds.CellAppearance;
            }
            else if (source == this.columnHeaderAppearance)
            {
                propId = PropertyIds.ColumnHeaderAppearance;
            }
            else if (source == this.rowHeaderAppearance)
            {
                propId = PropertyIds.RowHeaderAppearance;
            }
            else if (source == this.columnDropArea)
            {
                propId = PropertyIds.ColumnDropArea;
            }
            else if (source == this.rowDropArea)
            {
                propId = PropertyIds.RowDropArea;
            }
            else if (source == this.filterDropArea)
            {
                propId = PropertyIds.FilterDropArea;
            }
            else if (source == this.measureDropArea)
            {
                propId = PropertyIds.MeasureDropArea;
            }

            if (PropertyIds.None != propId)
            {
                pci = new PropChangeInfo(this, propId, pci);
            }

            PropertyChangedEventArgs e = new PropertyChangedEventArgs(pci);

            this.OnPropertyChanged(e);
        }
        #endregion OnSubObjectPropChanged

        #region RaiseSubObjectPropChanged
        internal void RaiseSubObjectPropChanged(PropChangeInfo pci)
        {
            this.OnSubObjectPropChanged(pci);
        }
        #endregion RaiseSubObjectPropChanged

        #region OnMouseWheel
        /// <summary>
        /// Invoked when the mouse wheel moves
        /// </summary>
        /// <param name="e">
        /// Event arguments that provide more details about the mouse event
        /// </param>
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);

            // Wheel scrolling applies only while focus is inside the control, and only if no
            // handler has already marked the event handled.
            if (!this.ContainsFocus)
                return;

            HandledMouseEventArgs handledArgs = e as HandledMouseEventArgs;
            if (!handledArgs.Handled)
                this.ScrollManager.OnMouseWheel(handledArgs);
        }

        #endregion // OnMouseWheel   

        #region OnPropertyChanged

        /// <summary>
        /// Called when a property has been changed
        /// </summary>
        /// <param name="e">Event arguments that describe the property change</param>
        protected override void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            // Metrics are updated before the element tree is dirtied so the relayout uses the new
            // sizes.
            this.Metrics.OnPropertyChanged(e.ChangeInfo);

			this.UIElement.Dirty(true, true);

			base.OnPropertyChanged(e);
        }
        #endregion // OnPropertyChanged

        #region OnResize
        /// <summary>
        /// Called when the size of the control has been changed
        /// </summary>
        /// <param name="e">EventArgs</param>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);

            // A resize changes the viewport, so scroll ranges must be recalculated.
            this.ScrollManager.Dirty();
        }
        #endregion OnResize

        #region RefreshDataFromSource

        #region OnDataSourceChanging

        /// <summary>
        /// Selection and sorting are told first, then the current column, row and drop-area values
        /// are cached while the old result is still readable.
        /// </summary>
        internal void OnDataSourceChanging(object sender, Infragistics.Olap.DataSourceChangeType changeType)
        {
            this.Selection.OnDataSourceChanging(changeType);
            this.SortedColumns.OnDataSourceChanging(changeType);

            // Cache data values right away so as long as the data source is loaded
            // completely above, the grid will be able to regenerate the axis tree.
            //
            this.CacheProperties();
        }
        #endregion // OnDataSourceChanging

        #region CacheProperties
        internal void CacheProperties()
        {
            // With caching off, AxisItemCache returns null, so this guard also keeps CacheItems
            // from being called on null.
            if (this.PropertyCachingEnabled)
            {
                this.AxisItemCache.CacheItems(this.Columns, this.Rows);
                this.CacheDropAreaItems();
            }
        }
        #endregion // CacheProperties

        #region OnDataSourceError

        internal void OnDataSourceError(Infragistics.Olap.DataSourceErrorReason reason, Exception exception)
        {
            // Data source errors may come from a worker thread. The repaint is then marshalled
            // through AsyncController instead of touching UI elements off the UI thread.
            if (this.InvokeRequired)
            {
                this.Async.DirtyControlElement(true, true);
                return;
            }

            this.UIElement.Dirty(true, true);
        }
        #endregion // OnDataSourceError

        #region OnDataSourceChanged

        internal void OnDataSourceChanged(Infragistics.Olap.DataSourceChangeType trigger)
        {
            // Both paths go through AsyncController. Off the UI thread it marshals the change, and
            // on the UI thread it uses the _Async variant directly.
            if ( this.InvokeRequired )
            {
                // The result is read here, on the calling thread, at notification time.
                this.Async.ProcessDataSourceChanged(trigger, this.OlapData.Result);
                return ;
            }

            this.Async.ProcessDataSourceChanged_Async( trigger, this.OlapData.Result );
        }
        #endregion // OnDataSourceChanged

        #region RaiseKeyDown

        internal bool RaiseKeyDown(KeyEventArgs args)
        {
            this.OnKeyDown(args);
            return args.Handled;
        }
        #endregion // RaiseKeyDown

        #region RaiseInitializeColumn

        /// <summary>
        /// Skipped entirely when there are no handlers, so no per-column args are allocated.
        /// Otherwise it raises once per column, by index.
        /// </summary>
        internal void RaiseInitializeColumn()
        {
            InitializeColumnHandler handler = (InitializeColumnHandler)this.Events[UltraPivotGridEventManager.EVENT_InitializeColumn];
            if (null == handler)
                return;

            Data.PivotGridData data = this.Data;
            Data.PivotGridColumnsCollection columns = this.Columns;

            for (int i = 0, count = columns.Count; i < count; i++)
            {
                InitializeColumnEventArgs eventArgs = new InitializeColumnEventArgs(data, i);

                this.RaiseEvent(UltraPivotGridEventIds.InitializeColumn, eventArgs);
            }
        }
        #endregion // RaiseInitializeColumn

        #region RaiseInitializeRow

        /// <summary>
        /// Same as the column variant, raised once per row index.
        /// </summary>
        internal void RaiseInitializeRow()
        {
            InitializeRowHandler handler = (InitializeRowHandler)this.Events[UltraPivotGridEventManager.EVENT_InitializeRow];
            if (null == handler)
                return;

            Data.PivotGridData data = this.Data;
            Data.PivotGridRowsCollection rows = this.Rows;

            for (int i = 0, count = rows.Count; i < count; i++)
            {
                InitializeRowEventArgs eventArgs = new InitializeRowEventArgs(data, i);

                this.RaiseEvent(UltraPivotGridEventIds.InitializeRow, eventArgs);
            }
        }
        #endregion // RaiseInitializeRow

        #region RaiseInitializeDropAreaItem

        /// <summary>
        /// Raises once per item in each drop area, in DropAreas order.
        /// </summary>
        internal void RaiseInitializeDropAreaItem()
        {
            InitializeDropAreaItemHandler handler = (InitializeDropAreaItemHandler)this.Events[UltraPivotGridEventManager.EVENT_InitializeDropAreaItem];
            if (null == handler)
                return;

            IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaBase> dropAreas = this.DropAreas;
            foreach (PivotGridDropAreaBase dropArea in dropAreas)
            {
                IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaItem> items = dropArea.GetItems();
                foreach (PivotGridDropAreaItem item in items)
                {
                    InitializeDropAreaItemEventArgs eventArgs = new InitializeDropAreaItemEventArgs(item, dropArea);

                    this.RaiseEvent(UltraPivotGridEventIds.InitializeDropAreaItem, eventArgs);
                }
            }
        }
        #endregion // RaiseInitializeDropAreaItem

        #endregion // RefreshDataFromSource

        #region OnPaint
        /// <summary>
        /// Paints the canvas.
        /// </summary>
        protected override void OnPaint(PaintEventArgs pe)
        {
            // The first paint is the point where a source assigned earlier gets initialized. It is
            // skipped if the source is already initialized, so a shared source is not loaded
            // twice.
            if (!this.hasPainted)
            {
                this.hasPainted = true;

                if (this.view != null && this.view.DataSource != null && !this.view.DataSource.IsInitialized)
                    this.view.Initialize();
            }

            base.OnPaint(pe);
        }
        #endregion OnPaint

        /// <summary>
        /// Releases all resources used by the instance.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // The base dispose runs first, then owned sub-objects are released and set to null so
            // that late callbacks find nothing.
            base.Dispose(disposing);

            if ( null != this.appearances )
            {
                this.appearances.Dispose();
                this.appearances = null;
            }

            if (this.dropAreaAppearance != null)
            {
                this.dropAreaAppearance.Dispose();
                this.dropAreaAppearance = null;
            }

            if (this.dropAreaItemAppearance != null)
            {
                this.dropAreaItemAppearance.Dispose();
                this.dropAreaItemAppearance = null;
            }

            if (this.columnHeaderAppearance != null)
            {
                this.columnHeaderAppearance.Dispose();
                this.columnHeaderAppearance = null;
            }

            if (this.rowHeaderAppearance != null)
            {
                this.rowHeaderAppearance.Dispose();
                this.rowHeaderAppearance = null;
            }


            if (this.async != null)
            {
                this.async.Dispose();
                this.async = null;
            }

			if ( this.scrollManager != null )
			{
				this.scrollManager.Dispose();
				this.scrollManager = null;
			}


            if (this.appearanceManager != null)
            {
                this.appearanceManager.Dispose();
                this.appearanceManager = null;
            }

			if ( this.view != null )
			{
				view.Dispose();
				view = null;
			}

            if (this.axisItemCache != null)
            {
                // Clears all three caches before dropping the reference.
                this.axisItemCache.ClearCache(true, true, true);
                this.axisItemCache = null;
            }

            if (null != this.sortedColumns)
            {
                this.sortedColumns.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                this.sortedColumns = null;
            }

            if (null != this.selection)
            {
                this.selection.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                this.selection = null;
            }

            IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaBase> dropAreas = this.DropAreas;
            foreach (PivotGridDropAreaBase dropArea in dropAreas)
            {
                // The getter creates any missing area, so the null check is defensive. The handler
                // is detached after each area is disposed.
                if (null != dropArea)
                {
                    dropArea.Dispose();
                    dropArea.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                }
            }

            this.filterDropArea = null;
            this.measureDropArea = null;
            this.rowDropArea = null;
            this.columnDropArea = null;

            this.hotTrackContext = null;

            if (this.controlElement != null)
            {
                this.controlElement.Dispose();
                this.controlElement = null;
            }

            if (this.filterSelector != null)
            {
                this.filterSelector.Dispose();
                this.filterSelector = null;
            }

            if (null != this.license)
            {
                this.license.Dispose();
                this.license = null;
            }
        }
        #endregion // Base Class Overrides

        #region Methods

        #region RowFromPoint

		/// <summary>
        /// Returns the row at the specified point inside the UltraPivotGrid or null if a row isn't located
        /// at the point.
		/// </summary>
		/// <param name="point">Coordinates in UIElement space.</param>
		/// <returns>Row header or cell of the row at the specified point inside <b>UltraPivotGrid</b>.</returns>
		/// <exception cref="InvalidOperationException">Method has been called before UIElement was created.</exception>
		public Infragistics.Win.UltraWinPivotGrid.Data.PivotGridRow RowFromPoint( Point point )
		{
            // Climbs from the hit element to the first row header that has a row, or to a cell,
            // then reads the row from that element's context.
            UIElement element = this.ElementFromPoint(point, this.IsElementAssociatedWithRow);
            if (null == element)
                return null;

            return element.GetContext(typeof(Data.PivotGridRow)) as Data.PivotGridRow;
        }

        private bool IsElementAssociatedWithRow(UIElement element)
        {
            RowHeaderUIElement rowHeaderElement = element as RowHeaderUIElement;
            // Row headers without a row, such as header captions, are skipped so that parent
            // elements are tried.
            if (null != rowHeaderElement)
                return null != rowHeaderElement.Row;

            return element is CellUIElement;
        }
        #endregion RowFromPoint

        #region ColumnFromPoint

		/// <summary>
        /// Returns the column at the specified point inside the UltraPivotGrid or null if a column isn't located
        /// at the point.
		/// </summary>
		/// <param name="point">Coordinates in UIElement space.</param>
		/// <returns>Column header or cell of the column at the specified point inside <b>UltraPivotGrid</b>.</returns>
		/// <exception cref="InvalidOperationException">Method has been called before UIElement was created.</exception>
		public Data.PivotGridColumn ColumnFromPoint( Point point )
		{
            UIElement element = this.ElementFromPoint(point, this.IsElementAssociatedWithColumn);
            if (null == element)
                return null;

            return element.GetContext(typeof(Data.PivotGridColumn)) as Data.PivotGridColumn;
        }

        private bool IsElementAssociatedWithColumn(UIElement element)
        {
            ColumnHeaderUIElement thisElement = element as ColumnHeaderUIElement;
            if (null != thisElement)
                return null != thisElement.Column;

            return element is CellUIElement;
        }
        #endregion ColumnFromPoint
        #region CellFromPoint

		/// <summary>
        /// Returns the cell at the specified point inside the UltraPivotGrid or null if a cell isn't located
        /// at the point.
		/// </summary>
		/// <param name="point">Coordinates in UIElement space.</param>
		/// <returns>Cell cell at the specified point inside <b>UltraPivotGrid</b>.</returns>
		/// <exception cref="InvalidOperationException">Method has been called before UIElement was created.</exception>
		public Data.PivotGridCell CellFromPoint( Point point )
		{
            CellUIElement cellElement = this.ElementFromPoint(point, this.IsElementAssociatedWithCell) as CellUIElement;

            return null != cellElement ? cellElement.Cell : null;
        }

        private bool IsElementAssociatedWithCell(UIElement element)
        {
            return element is CellUIElement;
        }
        #endregion CellFromPoint

        #region ElementFromPoint
        private UIElement ElementFromPoint(Point point, Func<UIElement, bool> filter)
        {
            for (UIElement element = this.UIElement.ElementFromPoint(point); null != element; element = element.Parent)
            {
                if (filter(element))
                    return element;
            }

            return null;
        }
        #endregion ElementFromPoint

        #region SyncDropAreas
        internal void SyncDropAreas(Infragistics.Olap.OlapDataSource ds)
        {
            IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaBase> dropAreas = this.DropAreas;
            foreach (PivotGridDropAreaBase dropArea in dropAreas)
            {
                dropArea.SyncWithDataSource(ds);
            }
        }
        #endregion SyncDropAreas
        #region CacheDropAreaItems
        /// <summary>
        /// Each drop area caches its own current items.
        /// </summary>
        internal void CacheDropAreaItems()
        {
            IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaBase> dropAreas = this.DropAreas;
            foreach (PivotGridDropAreaBase dropArea in dropAreas)
            {
                IEnumerable<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaItem> items = dropArea.GetItems();
                dropArea.ItemCache.CacheItems(items);
            }
        }
        #endregion CacheDropAreaItems

        #region BringRowIntoView

        /// <summary>
        /// Scrolls the contents, if necessary, so that the row is no longer be cluttered.
        /// </summary>
        /// <param name="row">Represents a valid (set and contained within the Summaries collection) instance of a PivotGridRow</param>
        /// <exception cref="ArgumentNullException">row is a null reference.</exception>
        public void BringRowIntoView(Data.PivotGridRow row)
        {
            if (null == row)
                throw new ArgumentNullException("row");

            this.BringRowIntoView(row.Index);
        }

        /// <summary>
        /// Scrolls the contents, if necessary, so that there is no clutter at the specified child index.
        /// </summary>
        /// <param name="rowIndex">0-based index of the child PivotGridRow.</param>
        public bool BringRowIntoView(int rowIndex)
        {
            // The index overloads throw IndexOutOfRangeException for out-of-range indices,
            // matching SetRowHeaderColumnWidth.
            if ( rowIndex < 0 || rowIndex >= this.Rows.Count )
                throw new IndexOutOfRangeException();

            return this.BringIntoViewHelper( rowIndex, null );
        }

        /// <summary>
        /// Scrolls the contents, if necessary, so that the column is no longer be cluttered.
        /// </summary>
        /// <param name="column">Represents a valid (set and contained within the Columns collection) instance of a PivotGridColumn</param>
        /// <exception cref="ArgumentNullException">column is a null reference.</exception>
        public void BringColumnIntoView(Data.PivotGridColumn column)
        {
            if (null == column)
                throw new ArgumentNullException("column");

            this.BringColumnIntoView(column.Index);
        }

        /// <summary>
        /// Scrolls the contents, if necessary, so that there is no clutter at the specified child index.
        /// </summary>
        /// <param name="columnIndex">0-based index of the child PivotGridColumn.</param>
        public bool BringColumnIntoView(int columnIndex)
        {
            if ( columnIndex < 0 || columnIndex >= this.Columns.Count )
                throw new IndexOutOfRangeException();

            return this.BringIntoViewHelper( null, columnIndex );
        }

        /// <summary>
        /// Scrolls the contents, if necessary, so that the cell is fully visible. If the cell is already fully visible, it does nothing.
        /// </summary>
        /// <param name="rowIndex">0-based index of the child PivotGridRow.</param>
        /// <param name="columnIndex">0-based index of the child PivotGridColumn.</param>
        public bool BringCellIntoView( int rowIndex, int columnIndex )
        {
            if ( rowIndex < 0 || rowIndex >= this.Rows.Count )
                throw new IndexOutOfRangeException();

            if ( columnIndex < 0 || columnIndex >= this.Columns.Count )
                throw new IndexOutOfRangeException();

            return this.BringIntoViewHelper( rowIndex, columnIndex );
        }

        /// <summary>
        /// A null row or column means only the other axis is scrolled. The missing index is
        /// replaced by 0 and ignored through the orientation. For example, (5, null) scrolls
        /// vertically to row 5. Returns true only if a scroll happened.
        /// </summary>
        internal bool BringIntoViewHelper( int? row, int? col )
        {
            Internal.CellMap cellMap = new Internal.CellMap( this );
            Orientation? orientation = row.HasValue && col.HasValue ? null as Orientation?
                : (Orientation?)( row.HasValue ? Orientation.Vertical : Orientation.Horizontal );
            int r = row.HasValue ? row.Value : 0, c = col.HasValue ? col.Value : 0;
            Point? scrollPos = cellMap.BringIntoView( r, c, this.Metrics.CellAreaViewSize, this.ScrollManager.ScrollPosition, orientation );
            if ( scrollPos.HasValue )
            {
                this.ScrollManager.Scroll( scrollPos.Value, true );
            }
            
            return scrollPos.HasValue;
        }
        #endregion // BringRowIntoView

        #region FindForm

        /// <summary>
        /// Asserts UI window permission where allowed, so that FindForm works under partial trust.
        /// Any failure gives null.
        /// </summary>
        internal static Form FindForm( Control control )
        {
            if ( control == null )
                return null;

            try
            {
                UIPermission permission = new UIPermission( UIPermissionWindow.AllWindows );

                if ( Utilities.CanAssert )
                    permission.Assert( );

                return control.FindForm( );
            }
            catch
            {
                return null;
            }
        }
        #endregion // FindForm

        #endregion // Methods

        #region BackColor

        /// <summary>
        /// Overridden. Called when the <see cref="Control.BackColor"/> propery is changed.
        /// </summary>
        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);

            this.SyncBackColor(true);
        }

        /// <summary>
        /// Keeps Control.BackColor and Appearance.BackColor in sync in both directions. true pushes
        /// the control colour into the appearance. false pulls from the appearance, or clears the
        /// control colour when there is no appearance at all.
        /// </summary>
        private void SyncBackColor(bool basePropertyChanged)
        {
            if (basePropertyChanged)
            {
                this.Appearance.BackColor = this.BackColor;
            }
            else
            {
                if (this.HasAppearance && this.Appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor))
                {
                    this.BackColor = this.Appearance.BackColor;
                }
                else
                {
                    if (!this.HasAppearance)
                    {
                        // Color.Empty lets the control fall back to its inherited back colour.
                        this.BackColor = Color.Empty;
                    }   
                }
            }
        }

        #endregion // BackColor

        #region Touch

        internal int AdjustForTouchMode(int extent)
        {
            return this.AdjustForTouchMode(extent, 0);
        }

        internal int AdjustForTouchMode(int extent, int padding)
        {
            return AdjustForTouchMode(extent, true, padding);
        }

        /// <summary>
        /// With no control element, the plain extent plus padding is used. For example, 20 with 4
        /// padding gives 24.
        /// </summary>
        internal int AdjustForTouchMode(int extent, bool adjustByWidth = true, int padding = 0)
        {
            ControlUIElementBase controlUIElement = this.UIElement;

            if (controlUIElement != null)
            {
                return controlUIElement.AdjustForTouchMode(extent, adjustByWidth, padding);
            }
            else
            {
                return extent + padding;
            }
        }

        internal Size AdjustForTouchMode(Size size)
        {
            ControlUIElementBase controlUIElement = this.UIElement;

            if (controlUIElement != null)
            {
                return controlUIElement.AdjustForTouchMode(size);
            }
            else
            {
                return size;
            }
        }

        /// <summary>
        /// Returns true if the touch metrics are enabled.
        /// </summary>
        internal bool AreTouchMetricsEnabled
        {
            get
            {
                ControlUIElementBase controlUIElement = this.UIElement;
                return controlUIElement != null && controlUIElement.AreTouchMetricsEnabled;
            }
        }

        #region OnTouchProviderRegistrationChanged
        /// <summary>
        /// Method that is invoked when the ITouchProvider is registered/unregistered with the grid
        /// </summary>
        protected override void OnTouchProviderRegistrationChanged(Infragistics.Win.Touch.ITouchProvider touchProvider, int touchProviderListVersion)
        {
            // A touch provider change changes element sizes, so drop area sizes, metrics and every
            // element in the tree are invalidated before the base handler runs.
            this.DirtyDropAreaCalculatedSizes();
            if (null != this.metrics)
            {
                this.metrics.DirtyTouchElementSizes();
                this.metrics.Dirty();
            }

            this.DirtyChildElementRecursive(this.UIElement);

            base.OnTouchProviderRegistrationChanged(touchProvider, touchProviderListVersion);
        }
        #endregion //OnTouchProviderRegistrationChanged        

        #region OnTouchProviderStateChange
        /// <summary>
        /// Invoked when the Touch UIState has changed via External Touch Provider.
        /// </summary>
        protected override void OnTouchProviderStateChange(bool invalidate)
        {
            this.DirtyDropAreaCalculatedSizes();
            if (null != this.metrics)
            {
                this.metrics.DirtyTouchElementSizes();
                this.metrics.Dirty();
            }

            this.DirtyChildElementRecursive(this.UIElement);

            base.OnTouchProviderStateChange(invalidate);
        }
        #endregion // OnTouchProviderStateChange        

        /// <summary>
        /// DirtyChildElements is applied at every level, not just the root, so cached child sizes
        /// get recalculated.
        /// </summary>
        private void DirtyChildElementRecursive(UIElement element)
        {
            element.DirtyChildElements();

            foreach (UIElement child in element.ChildElements)
                this.DirtyChildElementRecursive(child);
        }
        #endregion // Touch 

        internal enum StockImages
        {
            Cube,
            Dimension,
            Folder,
            Hierarchy,
            Measure,
            Filter
        }

        internal static class Images
        {
            #region GetImage

            public static System.Drawing.Image GetImage( Infragistics.Win.UltraWinPivotGrid.UltraPivotGrid.StockImages imageID )
            {
                System.Type type = typeof(Infragistics.Win.UltraWinPivotGrid.UltraPivotGrid);

                // Resource names come from the enum member name. For example, Cube maps to
                // Images.Cube.png under this type's namespace. A missing resource returns null.
                string resourceName = string.Format( "Images.{0}.png", imageID );

                System.IO.Stream stream = type.Module.Assembly.GetManifestResourceStream( type, resourceName );
                
                if ( null == stream )
                    return null;

                System.Drawing.Image img = System.Drawing.Image.FromStream( stream );
                stream.Dispose();
                return img;
            }
            #endregion GetImage
        }
    }
    #endregion UltraPivotGrid Class
}
