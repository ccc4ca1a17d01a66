using System;
using Infragistics.Shared;
using System.Windows.Forms;
using Infragistics.Win.Layout;
using System.Drawing;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Win.UltraWinPivotGrid.Selection;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.Resources;
using System.ComponentModel;
using Infragistics.Win.UIActionNotification;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;

using AxisType = Infragistics.Olap.AxisType;
using PivotGridUtilities = Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    #region RowHeaderAreaUIElement

    /// <summary>
    /// Represents the header area that holds row headers. The horizontal extents of this area are managed by the <see cref="RowHeaderAreaSizeManager"/> separately from the area above this area.
    /// </summary>
    public class RowHeaderAreaUIElement : UIElementBase
    {
        #region Constructor

        /// <summary>
        /// Creates a new <see cref="RowHeaderAreaUIElement"/> to display the row headers that are derived from the specified axis.
        /// </summary>
        /// <param name="parent">The parent element.</param>
        /// <param name="axis">The axis that the headers represent.</param>
        public RowHeaderAreaUIElement(UIElement parent, Axis axis)
            : base(parent)
        {
            // The axis is stored as the primary context, and the Axis property reads it back from
            // there.
            this.Initialize(axis);
        }
        #endregion //Constructor

        #region Initialize

        internal void Initialize(Axis axis)
        {
            this.PrimaryContext = axis;
        }
        #endregion //Initialize

        #region Properties

        #region Axis

        /// <summary>
        /// Returns the axis represented by this element.
        /// </summary>
        internal Axis Axis { get { return this.PrimaryContext as Axis; } } 
        #endregion //Axis

        #endregion //Properties

        #region Base class overrides

        #region PositionChildElements

        /// <summary>
        /// Creates and positions the child elements of this area.
        /// </summary>
        /// <param name="control">The grid to which the UIElement belongs.</param>
        /// <param name="bounds">Bounds of the element.</param>
        /// <param name="recycled">Elements to reuse.</param>
        protected override void PositionChildElements(UltraPivotGrid control, Rectangle bounds, UIElementsCollection recycled)
        {
            Axis axis = this.Axis;
            if (axis == null)
                return;

            OlapDataView dataView = control.DataView;

            // When horizontal scrolling is off, the headers are laid out from X = 0 whatever the
            // stored scroll position is. The vertical scroll offset always applies.
            int scrollPosition = control.ScrollManager.HorizontalScrollMode == HScrollMode.NoScroll ? 0 : control.ScrollManager.ScrollPosition.X;
            Point pos = new Point(scrollPosition, control.ScrollManager.ScrollPosition.Y);

            // Headers are laid out from the data view's row cell positions. The compact flag
            // changes the layout.
            HeaderLayout.PositionHeaders(control, this, pos, recycled, dataView.RowCellPositions, HeaderType.Row, dataView.Compact);
        }
        #endregion //PositionChildElements

        #region UIRoleID

        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            // No style role is resolved for this area itself.
            get { return null; }
        }
        #endregion //UIRoleID
        #endregion //Base class overrides
    }
    #endregion //RowHeaderAreaUIElement

    #region RowHeaderUIElement class

    /// <summary>
    /// Header that represents a row
    /// </summary>
    public class RowHeaderUIElement : HeaderUIElement, HorizontalResizerUIElement.IHorizontalResizer
    {
        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="RowHeaderUIElement"/>
        /// </summary>
        /// <param name="parent">The parent UIElement</param>
        /// <param name="header">The row header</param>
        /// <param name="flags">PositionFlags that represent the position of this header relative to other headers</param>
        /// <param name="gridPos">The operating coordinates within the PivotGrid where primary header cell lies</param>
        /// <param name="span">The span of this header element; only the 'primary' header element can have this value other than { 1, 1 }</param>
        public RowHeaderUIElement(UIElement parent, TableViewHeaderCell header, PositionFlags flags, Point gridPos, Size span)
            : base(parent, header, flags, gridPos, span) { }
        #endregion //Constructor

        #region ImageSize

        /// <summary>
        /// Retrieves the image size rendered by this element.
        /// </summary>
        protected override Size ImageSize
        {
            get
            {
                UltraPivotGrid pivotGrid = this.PivotGrid;
                if (pivotGrid == null)
                    return Size.Empty;

                
                // The image area is square, with each side equal to the row header height, and
                // header padding is then applied to it.
                int rowHeaderHeight = pivotGrid.Metrics.RowHeaderHeight;
                Size imageSize = new Size(rowHeaderHeight, rowHeaderHeight);


                
                PivotGridUtilities.ApplyPadding(ref imageSize, Metrics.HeaderPadding);

                return imageSize;
            }
        }
        #endregion //ImageSize

        #region AxisType

        internal override AxisType AxisType
        {
            get { return AxisType.Y; }
        }
        #endregion //AxisType

        #region AxisItemIsValid

        internal override bool AxisItemIsValid
        {
            get
            {
                UltraPivotGrid pivotGrid = this.PivotGrid;
                if (pivotGrid == null)
                    return false;

                int rowCount = pivotGrid.Rows.Count;
                // A header whose row index is at or beyond the current row count is treated as
                // stale.
                if (GridPosition.Y >= rowCount)
                    return false;

                return true;
            }
        }
        #endregion //AxisItemIsValid

        #region SortDirection

        internal override ListSortDirection? SortDirection
        {
            // Row headers never show a sort direction.
            get { return null; }
        }
        #endregion //SortDirection

        #region SelectableItem
        /// <summary>
        /// Returns the associated selectable item
        /// </summary>
        public override ISelectableItem SelectableItem
        {
            get
            {
                UltraPivotGrid pivotGrid = this.PivotGrid;
                if (null == pivotGrid || pivotGrid.IsUILocked)
                    return null;

                // Only the primary element, the last column of a row's headers, yields a
                // selectable row. Other spans return null so that a row is not selected more than
                // once.
                if (!this.IsPrimary)
                    return null;

                TableViewHeaderCell tupHeaderCell = this.Header;
                if (null == tupHeaderCell)
                    return null;

                return new RowSelectableItem(tupHeaderCell.RowIndex, pivotGrid);
            }
        }
        #endregion //SelectableItem

        #region Border Info
        #region HasLeftBorder

        /// <summary>
        /// Determines if the left border for this element is visible or not.
        /// </summary>
        protected override bool HasLeftBorder
        {
            get { return true; }
        }
        #endregion //HasLeftBorder

        #region HasTopBorder

        /// <summary>
        /// Determines if the top border for this element is visible or not.
        /// </summary>
        protected override bool HasTopBorder
        {
            get
            {
                OlapDataView dataView = this.PivotGrid != null ? this.PivotGrid.DataView : null;

                // In compact layout the top border is suppressed and the bottom border is always
                // drawn, so adjacent headers draw one shared line.
                if (dataView != null && dataView.Compact)
                    return false;

                return !this.FirstRow;
            }
        }
        #endregion //HasTopBorder

        #region HasBottomBorder

        /// <summary>
        /// Determines if the bottom border for this element is visible or not.
        /// </summary>
        protected override bool HasBottomBorder
        {
            get 
            {
                OlapDataView dataView = this.PivotGrid != null ? this.PivotGrid.DataView : null;

                if (dataView != null && dataView.Compact)
                    return true;

                return base.HasBottomBorder; 
            }
        }
        #endregion //HasBottomBorder
        #endregion Border Info

        #region IsPrimary

        /// <summary>
        /// The element that is considered primary.
        /// </summary>
        internal override bool IsPrimary
        {
            // The header element in the last column is treated as the primary element for its row.
            get { return this.LastColumn; }
        }
        #endregion //IsPrimary

        #region Row

        /// <summary>
        /// Returns the row object associated with this instance.
        /// </summary>
        public PivotGridRow Row
        {
            get
            {
                if (!this.IsPrimary)
                    return null;

                UltraPivotGrid pivotGrid = this.PivotGrid;
                if (pivotGrid == null)
                    return null;

                // The row is fetched only while the element is UI-active. The true argument is
                // passed here, while ItemExists passes false.
                if (!this.UIActive)
                    return null;

                return pivotGrid.Rows[this.GridPosition.Y, true];
            }
        }
        #endregion //Row

        #region AxisItem

        /// <summary>
        /// Gets the PivotGridAxisItemBase instance associated with this element
        /// </summary>
        protected override PivotGridAxisItemBase AxisItem
        {
            get
            {
                if (!this.IsPrimary)
                    return null;

                return this.Row;
            }
        }
        #endregion //AxisItem

        #region GetContext (Row)
        /// <summary>
        /// Returns the context corresponding to the type specified in the parameter
        /// </summary>
        /// <param name="type">The type of context needed.</param>
        /// <param name="checkParentElementContexts">Indicates whether to traverse the element hierachy up the root UIElement and check whether any of the elements has the requested context.</param>
        /// <returns></returns>
        public override object GetContext(Type type, bool checkParentElementContexts)
        {
            if (type == typeof(PivotGridRow))
                return this.Row;

            return base.GetContext(type, checkParentElementContexts);
        }
        #endregion //GetContext (Row)

        #region ItemExists
        /// <summary>
        /// Used to verify if the axis item is invalidated.
        /// </summary>
        protected override bool ItemExists
        {
            get
            {
                UltraPivotGrid pivotGrid = this.PivotGrid;

                // This assumes PivotGrid is not null, because pivotGrid.Rows is read without a
                // check.
                int rowIndex = this.GridPosition.Y;
                if (rowIndex >= pivotGrid.Rows.Count)
                    return false;

                PivotGridRow row = pivotGrid.Rows[rowIndex, false];

                return row != null;
            }
        }
        #endregion //ItemExists

        #region ResolveAppearance
        /// <summary>
        /// Resolves the appearance of this element
        /// </summary>
        internal override void ResolveAppearance(UltraPivotGrid control, UIStates state, ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            // The row index is passed only for the primary element. Other spans resolve their
            // appearance without a row.
            int? index = this.IsPrimary ? (int?)this.GridPosition.Y : null;
            control.AppearanceManager.ResolveRowHeaderAppearance(ref appearance, ref requestedProps, this.Header, index, state, this.UIRole);
        }
        #endregion //ResolveAppearance

        #region IsSelected
        /// <summary>
        /// Returns true if the header cell is selected
        /// </summary>
        internal override bool IsSelected(UltraPivotGrid control)
        {
            if (!this.IsPrimary)
                return false;

            return control.Selection.IsRowSelected(this.GridPosition.Y);
        }
        #endregion //IsSelected

        #region HasSelectedCells

        internal override bool HasSelectedCells(UltraPivotGrid control)
        {
            if (!this.IsPrimary)
                return false;

            return control.Selection.HasSelectedCell(AxisType.Y, GridPosition.Y);
        }
        #endregion //HasSelectedCells

        #region UIRoleID

        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            get { return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.RowHeader; }
        }
        #endregion //UIRoleID

        #region PositionChildElements

        /// <summary>
        /// Creates and positions the child elements of this header.
        /// </summary>
        /// <param name="control">The grid to which the UIElement belongs.</param>
        /// <param name="bounds">Bounds of the element.</param>
        /// <param name="recycled">Elements to reuse.</param>
        protected override void PositionChildElements(UltraPivotGrid control, Rectangle bounds, UIElementsCollection recycled)
        {
            base.PositionChildElements(control, bounds, recycled);

            HorizontalResizerUIElement resizer = this.Resizer;
            if (resizer != null)
            {
                // The resizer is added after the base children, so it sits on top of them in the
                // child list.
                this.ChildElements.Add(resizer);
            }
        }
        #endregion //PositionChildElements

        #region Helpers

        #region RaiseRowHeaderResizing

        internal bool RaiseRowHeaderResizing(UIAction uiAction)
        {
            UltraPivotGrid pivotGrid = this.PivotGrid;

            if (null == pivotGrid)
                return false;

            // The event carries this header's column position, not its row.
            RowHeaderResizingEventArgs args = new RowHeaderResizingEventArgs(this.GridPosition.X, uiAction);
            pivotGrid.OnRowHeaderResizing(args);
            return !args.Cancel;
        }
        #endregion //RaiseRowHeaderResizing

        #region SetColumnWidth
        internal void SetColumnWidth(int? value, UIAction uiAction)
        {
            UltraPivotGrid pivotGrid = this.PivotGrid;

            if (null == pivotGrid || pivotGrid.IsUILocked)
                return;

            // set the width
            RowHeaderAreaSizeManager sizeMgr = pivotGrid.RowHeaderAreaSizeManager;
            // A null value here means that the column should size to fit.
            sizeMgr.SetColumnWidth(this.GridPosition.X, value);

            // dirty the UI
            pivotGrid.UIElement.Dirty(true, true);

            // fire the resize event
            sizeMgr = pivotGrid.RowHeaderAreaSizeManager;
            // The column index is looked up again after the grid is dirtied, and the reported
            // width falls back to the ideal width when no explicit width is stored. This is why
            // auto-fit reports a real size.
            int index = sizeMgr.GetColumn( this.Header );
            int? width = sizeMgr.GetColumnWidth(index);

            if (!width.HasValue)
                width = sizeMgr.GetIdealColumnWidth(index, pivotGrid.RowHeaderLayout);

            Size sz = new Size(width.Value, pivotGrid.Metrics.RowHeaderHeight);
            RowHeaderResizedEventArgs args = new RowHeaderResizedEventArgs(index, sz, uiAction);
            pivotGrid.OnRowHeaderResized(args);
        }
        #endregion //SetColumnWidth
        #endregion //Helpers


        #region IHorizontalResizer Implementation

        int HorizontalResizerUIElement.IHorizontalResizer.InitialWidth
        {
            get
            {
                UltraPivotGrid pivotGrid = this.PivotGrid;

                if (null == pivotGrid)
                    return this.Rect.Width;

                // A header detached from the grid falls back to its current rectangle width.
                int width = pivotGrid.RowHeaderAreaSizeManager.GetColumnWidth(this.Header);
                return width;
            }
        }

        /// <summary>
        /// Dragging never makes a column narrower than 10 pixels.
        /// </summary>
        int HorizontalResizerUIElement.IHorizontalResizer.MinimumWidth { get { return 10; } }

        void HorizontalResizerUIElement.IHorizontalResizer.OnResizeComplete(int width)
        {
            this.SetColumnWidth(width, UIAction.AdjustColumnWidth);
        }

        bool HorizontalResizerUIElement.IHorizontalResizer.CanResize
        {
            get
            {
                UltraPivotGrid pivotGrid = this.PivotGrid;
                // Drag-resizing is allowed only when AllowRowHeaderResize is Horizontal.
                return null != pivotGrid && pivotGrid.AllowRowHeaderResize == RowHeaderSizing.Horizontal;
            }
        }

        bool HorizontalResizerUIElement.IHorizontalResizer.CanAutoSize
        {
            get
            {
                UltraPivotGrid pivotGrid = this.PivotGrid;
                return null != pivotGrid && pivotGrid.RowHeaderAutoSizing != RowHeaderAutoSize.None;
            }
        }

        void HorizontalResizerUIElement.IHorizontalResizer.OnDoubleClick()
        {
            // A cancelled resizing event stops auto-fit. Otherwise the width is cleared to null so
            // that the ideal width is used.
            if (!this.RaiseRowHeaderResizing(UIAction.AdjustColumnWidthToFit))
                return;

            this.SetColumnWidth(null, UIAction.AdjustColumnWidthToFit);
        }

        bool HorizontalResizerUIElement.IHorizontalResizer.OnResizing()
        {
            // This result decides whether the drag may continue. False ends the mouse capture.
            return this.RaiseRowHeaderResizing(UIAction.AdjustingColumnWidth);
        }
        #endregion //IHorizontalResizer Implementation
    }
    #endregion //RowHeaderUIElement class
}
