using System;
using Shared = Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Win.UltraWinPivotGrid.Data;
using System.Drawing;
using System.ComponentModel;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Olap.SchemaDef;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    /// <summary>
    /// Base for row and column headers: lays out expansion and sort indicators, text and a resize
    /// grip, and shows the full caption as a tooltip when it is clipped.
    /// </summary>
    public abstract class HeaderUIElement : PivotGridItemUIElement, IToolTipItem
    {
		/// <summary>
		/// Smallest width in pixels a header may take.
		/// </summary>
		internal const int MIN_WIDTH = 10;

		#region Member Variables

		private HorizontalResizerUIElement	resizer;
		/// <summary>
		/// Number of columns and rows the header covers; defaults to one cell.
		/// </summary>
		private Size						span = new Size(1, 1);

		#endregion //Member Variables

        #region Constructor
        /// <summary>
        /// Creates a new instance of <see cref="HeaderUIElement"/>
        /// </summary>
        /// <param name="parent">Parent UIElement</param>
        /// <param name="header">Header for the element</param>
        /// <param name="flags">Position flags</param>
        /// <param name="gridPos">Position in the grid</param>
        /// <param name="span">The span of the element</param>
		public HeaderUIElement( UIElement parent, TableViewHeaderCell header, PositionFlags flags, Point gridPos, Size span )
            : base( parent, flags, gridPos, header )
        {
			this.Initialize(flags, header, gridPos, span);
        }

		internal void Initialize( PositionFlags flags, TableViewHeaderCell header, Point gridPos, Size span )
		{
			base.Initialize(flags, gridPos, header );
			this.span = span;

			this.ToolTipItem = this;
		}
        #endregion //Constructor

        #region Label

        internal string Label
        {
            get
            {
                // Header text set on the axis item wins over the data caption; it is read only
                // when the item exists.
                PivotGridAxisItemBase axisItem = this.ItemExists == true ? this.AxisItem : null;

                if (axisItem != null &&
                    axisItem.ShouldSerializeHeaderText() == true)
                {
                    return axisItem.HeaderText;
                }

                TableViewHeaderCell header = this.Header;
                return header.Caption;
            }
        }

        #endregion //Label

		#region Resizer

		internal HorizontalResizerUIElement Resizer
		{
			get
			{
				// No resizer is offered while the element is not active.
				if (this.UIActive == false)
					return null;

				// Subclasses are expected to implement IHorizontalResizer; this cast is not
				// null-checked.
				HorizontalResizerUIElement.IHorizontalResizer resizer = this as HorizontalResizerUIElement.IHorizontalResizer;

				if (resizer.CanResize == false)
					return null;

				// The resizer is created once and reinitialized afterwards so it keeps its
				// identity across layouts.
				if (this.resizer == null)
					this.resizer = new HorizontalResizerUIElement(this, resizer);
				else
					this.resizer.Initialize(resizer);

				System.Drawing.Rectangle rect = this.Rect;
				// The grip is the rightmost five pixels; e.g. a header at X=100 and width 80 gets
				// a grip from 175 to 180.
				rect.X = rect.Right - 5;
				rect.Width = 5;

				this.resizer.Rect = rect;
				return this.resizer;
			}
		}

		#endregion //Resizer

		#region Header

		/// <summary>
		/// Returns the TableViewHeaderCell to which this UIElement relates.
		/// </summary>
		internal TableViewHeaderCell Header
		{
			get { return this.PrimaryContext as TableViewHeaderCell; }
		}

		#endregion //Header

        #region Sibling

        /// <summary>
        /// Returns a value indicating whether this element represents the primary item
        /// </summary>
        internal abstract bool IsPrimary { get; }

        #endregion //Sibling
        
        #region SortDirection

        internal abstract Nullable< ListSortDirection > SortDirection { get; }

        #endregion //SortDirection

		#region Span

		internal Size Span
		{
			get { return this.span; }
		}

		#endregion //Span

		#region SortIndicator
		/// <summary>
		/// Retrieves the SortIndicator drawn for this header
		/// </summary>
		internal virtual SortIndicatorUIElement SortIndicator
		{
			get
			{
				return null;
			}
		}

		#endregion //SortIndicator

		#region PositionChildElements

		/// <summary>
		/// Virtual method called when child elements should be positioned. 
		/// </summary>
		/// <param name="control"><see cref="UltraPivotGrid"/>The grid control</param>
		/// <param name="bounds">Bounds rectangle of the element.</param>
		/// <param name="recycled">Collection containing recyclable elements</param>
		/// <remarks>
		/// <para class="body">This method is called right before scrolling regions are positioned within child collections.</para>
		/// </remarks>
		protected override void PositionChildElements(UltraPivotGrid control, System.Drawing.Rectangle bounds, UIElementsCollection recycled)
		{
            // A primary header whose axis item is no longer valid lays out nothing and leaves its
            // children empty.
            if (this.IsPrimary && !this.AxisItemIsValid)
                return;

            System.Drawing.Rectangle rect = bounds;

            //Get rect inside borders
			PivotGridUtilities.ApplyPadding(ref rect, Metrics.HeaderPadding);

            OlapDataView dataView = control.DataView;
            TableViewHeaderCell header = this.Header;

            //get row header layout of the grid
            this.AdjustForCompactMode(control, header, ref rect);

            // Expansion indicator    
			this.AddExpansionIndicator( control, ref rect, recycled );

			// Sort indicator
			this.AddSortIndicator(control, ref rect);

			// calculate the appearance stuff
			AppearanceData appearance = new AppearanceData();
			AppearancePropFlags flags = UIElementBase.PositioningPropFlags;

			this.InitAppearance(ref appearance, ref flags);

            //show hte cell content in the opposite direction if it is compact
            bool isCompact = this.AxisType == AxisType.Rows && control.RowHeaderLayout == RowHeaderLayout.Compact;

            //In compact mode if the expansion indicator was added to the item above then
            //reduce the bounds so that we don't draw on top of the expansion indicator.
            //
            if ( isCompact && header.IsExpandable )
            {
                // When expanded in compact mode the text area is rebuilt from the full bounds: the
                // bottom row of height eiHeight, shifted right by eiHeight, discarding the earlier
                // indents.
                int eiHeight = (control.Metrics.RowHeaderHeight );
                if ( header.IsExpanded )
                {
                    rect = bounds;
                    rect.Y = bounds.Bottom - eiHeight;
                    rect.Height = eiHeight;
                    rect.X += eiHeight;
                    rect.Width -= eiHeight;
                }
            }
            
            this.PositionSubElements(control, rect, recycled, this.Label, ref appearance);

			// If this element is access to TextUIElement, then after positioning, check to see if it was clipped, if so, turn on the tooltip.
			// Since we will be recreating all the elements each time, we only need to check if the tooltip needs to be shown within this method.
			if (this.ShowToolTips == true)
			{
				// Character tracking is needed so the tooltip can later tell whether the text was
				// clipped.
				TextUIElement textElem = this.GetDescendant(typeof(TextUIElement)) as TextUIElement;

				if (textElem != null)
					textElem.TrackCharactersRendered = true;
			}
		}


		/// <summary>
		/// This method is called when the ExpandedStateChanged event occurs on an ExpansionIndicatorUIElement.
		/// This method in turn invokes the Expand() or Collaspe() method on the headerUIElement
		/// </summary>
		/// <param name="expanded">A value indicates whether the ExpansionIndicatorUIElement is expanded or not</param>
		protected virtual void OnExpandedStateChanged(bool expanded)
		{

			UltraPivotGrid grid = this.PivotGrid;
			OlapDataView dataView = grid != null ? grid.DataView : null;

			// header is null whenever dataView is null; the calls below assume a grid with a data
			// view.
			TableViewHeaderCell header = dataView != null ? this.Header : null;

			if (expanded == true)
				dataView.Expand(this.AxisType, header.TupleIndex, header.MemberIndex, UIActionNotification.UIAction.Mouse);
			else
				dataView.Collapse(this.AxisType, header.TupleIndex, header.MemberIndex, UIActionNotification.UIAction.Mouse);
        }
        #endregion //PositionChildElements

        #region AdjustForCompactMode

        /// <summary>
        /// Adjust the rect based on the row header layout mode of the grid
        /// </summary>
        /// <param name="control">Grid control</param>
        /// <param name="header">Table View Header Cell</param>
        /// <param name="headerRect">Header bounds rectangle</param>
        protected bool AdjustForCompactMode(UltraPivotGrid control, TableViewHeaderCell header, ref System.Drawing.Rectangle headerRect)
        {
            //We apply indent only to the row headers
            //and the row header layout should be super compact
            if (control == null ||
                control.RowHeaderLayout != RowHeaderLayout.SuperCompact ||
                this.AxisType != AxisType.Rows)
            {
                return false;
            }

            //Apply ident based on the level of the Header
            int indent = header.LevelNumber * control.RowHeaderIndentationResolved; 
            headerRect.X += indent;
            headerRect.Width -= indent;
            // Width is clamped at zero so deep levels in narrow headers never give a negative
            // size.
            headerRect.Width = Math.Max(headerRect.Width, 0);
            return true;
        }

        #endregion //AdjustForCompactMode

        #region AddExpansionIndicator

        /// <summary>
        /// Position the expansion indicator 
        /// </summary>
        /// <param name="control">Grid control</param>
        /// <param name="headerRect">Header rect bounds</param>
        /// <param name="recycled">Collection containing recyclable elements</param>
        protected bool AddExpansionIndicator(UltraPivotGrid control, ref System.Drawing.Rectangle headerRect, UIElementsCollection recycled)
        {
            if (control == null)
                return false;

			Metrics metrics = control.Metrics;
			TableViewHeaderCell header = this.Header;

			if (header.IsExpandable == false)
				return false;
			
			// A fresh delegate is bound on every layout, so recycled indicators always call back
			// into this header.
			ExpansionIndicatorUIElement.ExpandedStateChangeDelegate onExpandedStateChanged  = new ExpansionIndicatorUIElement.ExpandedStateChangeDelegate(this.OnExpandedStateChanged);

			// Reuses an indicator from the previous layout when one exists instead of allocating a
			// new element.
			ExpansionIndicatorUIElement indicatorUIElement = UIElementBase.Recycle(recycled, typeof( ExpansionIndicatorUIElement ), null) as ExpansionIndicatorUIElement;

            if (indicatorUIElement == null)
                indicatorUIElement = new ExpansionIndicatorUIElement(this, onExpandedStateChanged, header.IsExpanded);
			else
				indicatorUIElement.Initialize(onExpandedStateChanged, header.IsExpanded);

			Size expansionIndicatorSize = Size.Empty;
			System.Windows.Forms.Padding margins = System.Windows.Forms.Padding.Empty;
			Size indicatorAndMarginsSize = metrics.TouchElementSizes.GetElementSize(TouchElement.ExpansionIndicator, out expansionIndicatorSize, out margins);

			Rectangle expansionIndicatorRect = headerRect;

			// Position centered vertically, offset by half the horizontal margins
			expansionIndicatorRect.Y += headerRect.Height / 2;
			// The indicator is centered with its margins; e.g. a header height of 20 and margin
			// height of 12 puts it at Y+4.
			expansionIndicatorRect.Y -= indicatorAndMarginsSize.Height / 2;
			// Half the horizontal margin is placed to the left of the indicator.
			expansionIndicatorRect.X += margins.Size.Width / 2;
			expansionIndicatorRect.Width = expansionIndicatorSize.Width;
			expansionIndicatorRect.Height = expansionIndicatorSize.Height;
			
			indicatorUIElement.Rect = expansionIndicatorRect;                     
            this.ChildElements.Add(indicatorUIElement);

            // Adjust area for the rest of the header
            int offset = indicatorAndMarginsSize.Width;
            // The whole indicator plus margins width is consumed from the left of the remaining
            // area.
            headerRect.X += offset;
            headerRect.Width -= offset;
            return true;
        }

        #endregion //AddExpansionIndicator

		#region AddSortIndicator

		private bool AddSortIndicator(UltraPivotGrid control, ref System.Drawing.Rectangle headerRect)
		{
			if (control == null)
				return false;

			Metrics metrics = control.Metrics;

			SortIndicatorUIElement sortIndicatorElement = this.SortIndicator;

			if (sortIndicatorElement == null)
				return false;

			ListSortDirection? sortDirection = this.SortDirection;

			System.Windows.Forms.Padding margins = System.Windows.Forms.Padding.Empty;
			Size indicatorSize = Size.Empty;
			Size indicatorAndMarginsSize = metrics.TouchElementSizes.GetElementSize(TouchElement.SortIndicator, out indicatorSize, out margins);

			// Only the indicator itself is checked against the width, not its margins.
			if (indicatorSize.Width > headerRect.Width)
				// don't have the room to draw the indicator
				return false;

			Rectangle sortIconRect = headerRect;

			// Position centered 
			sortIconRect.Y += headerRect.Height / 2;
			sortIconRect.Y -= indicatorAndMarginsSize.Height / 2;

			// Right justify within the header
			sortIconRect.X = headerRect.Right - indicatorAndMarginsSize.Width;

			sortIconRect.Width = indicatorSize.Width;

			// Since we are using tableview child elements to get drawn, we need to pass the
			// width and the height of the element as well.
			//
			sortIconRect.Height = indicatorSize.Height;

			sortIndicatorElement.Rect = sortIconRect;
			this.ChildElements.Add( sortIndicatorElement );

			// Only the width shrinks; X is unchanged because the space is taken from the right.
			headerRect.Width -= indicatorAndMarginsSize.Width;
			return true;
		}
		#endregion //AddSortIndicator

		#region InitAppearance
		/// <summary>
		/// Initializes the appearance for this UI element
		/// </summary>
		/// <param name="appearance">AppearanceData that may be used to resolve appearance properties</param>
		/// <param name="requestedProps">AppearancePropFlags representing the appearance properties required by the caller.</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			UltraPivotGrid grid = this.PivotGrid;
			if (grid == null)
				return;

			// Invalid primary headers resolve no appearance and keep the defaults passed in.
			if (this.IsPrimary && this.AxisItemIsValid == false)
				return;

			this.ResolveAppearance(grid, this.GetState(grid), ref appearance, ref requestedProps);
		}

		#region ResolveAppearance
		internal abstract void ResolveAppearance(UltraPivotGrid control, UIStates state, ref AppearanceData appearance, ref AppearancePropFlags requestedProps);
		#endregion //ResolveAppearance

        /// <summary>
        /// Returns the appropriate state flags.
        /// </summary>
        /// <param name="control">The grid control.</param>
        /// <returns>Appropriate UIState flags.</returns>
        internal UIStates GetState(UltraPivotGrid control)
        {
            UIStates state = UIStates.Normal;

            // Updating reflects data source updates, not the UI lock used by the indicators.
            if (control != null &&
                control.IsDataSourceUpdating == true)
            {
                state |= UIStates.Updating;
            }

			if (this.IsHotTracking == true)
			{
				state |= UIStates.HotTrackingDirect;
			}
			else
			{
				// Hovering the sort indicator hot-tracks the whole header.
				SortIndicatorUIElement sortElement = this.SortIndicator;

				if (sortElement != null && sortElement.IsHotTracking == true)
				{
					state |= UIStates.HotTrackingDirect;
				}
			}

			if (this.IsSelected(control) == true)
			{
				state |= UIStates.Selected;
			}

			if (this.HasSelectedCells(control) == true)
			{
				state |= UIStates.HasSelectedCell;
			}

			return state;
		}

		#region IsSelected
		internal abstract bool IsSelected(UltraPivotGrid control);
		#endregion //IsSelected

		#region HasSelectedCells
		internal abstract bool HasSelectedCells(UltraPivotGrid control);
		#endregion //HasSelectedCells

		#endregion //InitAppearance

		#region HotTrackContext
		/// <summary>
		/// Returns an object that can be tested in InitAppearance or ResolveAppearance to get the relevent appearance for this object in its current state.
		/// </summary>
		protected internal override object HotTrackContext
		{
			get
			{
				// Hot tracking is keyed on the axis item when there is one, otherwise the header
				// cell.
				object context = this.ItemExists == true ? this.AxisItem : null;

				if (context == null)
					return this.Header;

				return context;
			}
		}

		#endregion //HotTrackContext

		#region TupleIndex
		/// <summary>
		/// Returns the tuple index of the Header
		/// </summary>
		public int TupleIndex
		{
			get
			{
				TableViewHeaderCell header = this.Header;
				// -1 means no header cell is attached.
				return header != null ? header.TupleIndex : -1;
			}
		}
		#endregion //TupleIndex

		#region AxisName
		/// <summary>
		/// Returns the name of the axis the header is on
		/// </summary>
		public string AxisName
		{
			get
			{
				TableViewHeaderCell header = this.Header;
				return header != null ? header.AxisName : string.Empty;
			}
		}
		#endregion //AxisName

		#region IsExpandable
		/// <summary>
		/// Indicates whether the Header is expandable.
		/// </summary>
		public bool IsExpandable
		{
			get
			{
				TableViewHeaderCell header = this.Header;
				return header != null && header.IsExpandable;
			}
		}
		#endregion //IsExpandable

		#region IsExpanded
		/// <summary>
		/// Indicates whether the header is expanded. 
		/// </summary>
		public bool Expanded
		{
			get
			{
				TableViewHeaderCell header = this.Header;
				return header != null && header.IsExpanded;
			}
		}
		#endregion //IsExpanded

		#region AxisItem
		/// <summary>
		/// Returns the AxisItem for this UIElement.
		/// </summary>
		protected abstract PivotGridAxisItemBase AxisItem { get; }
		#endregion //AxisItem

		#region AxisType
		internal abstract AxisType AxisType { get; }
		#endregion //AxisType

		#region AxisItemIsValid
		internal abstract bool AxisItemIsValid { get; }
		#endregion //AxisItemIsValid

		#region SupportsGestures
		/// <summary>
		/// Indicates whether the element supports gesture operations.
		/// </summary>
		/// <value><see langword="true"/> if gesture operations are supported.</value>
		/// <remarks>
		/// <para class="body">This is an internal API that supports the Infragistics infrastructure and is not intended to be used from application code.</para>
		/// </remarks>
		protected internal override bool SupportsGestures
		{
			get { return false; }
		}
		#endregion //SupportsGestures

		#region IToolTipItem
		ToolTipInfo IToolTipItem.GetToolTipInfo(Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo info)
		{
			// if the element has been clipped then its tooltip text should indicate that we're 
			// responsible for the tip
			TextUIElement textElem = this.GetDescendant(typeof(TextUIElement)) as TextUIElement;

			// A tooltip is given only when the caption is clipped, which needs the tracking turned
			// on during layout.
			if (textElem != null && this.ShowToolTips == true && textElem.IsTextFullyVisible == false)
			{
				info.ToolTipText = textElem.Text;
				info.DisplayStyle = ToolTipDisplayStyle.BalloonTip;
			}

			return info;
		}
		#endregion IToolTipItem

    }
}
