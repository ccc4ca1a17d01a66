/*
 * Lays out a drop area's items in a single horizontal row, with optional left and right scroll
 * buttons, and turns drag positions into insertion indexes. PositionChildElements either shows the
 * area's text when it has no items, or asks the drop area for scroll state and places item
 * elements from the start index until space runs out. Each item is paired with a drop target
 * strip, and elements from earlier layouts are recycled. The first and last placed indexes are
 * recorded for GetDropItemIndex, which uses them when a drag hovers over a scroll strip. UIRoleID
 * identifies which of the grid's four drop areas this is, and item elements derive their own roles
 * from it.
 */
namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    public abstract class DropAreaUIElementBase : UIElementBase
    {
        /// <summary>
        /// Created on first use and then reused across layouts.
        /// </summary>
        private DropAreaScrollButtonUIElement scrollButtonLeft;
        private DropAreaScrollButtonUIElement scrollButtonRight;

        /// <summary>
        /// -1 until a layout runs; PositionChildElements sets both and GetDropItemIndex reads them.
        /// </summary>
        private int firstItemIndex = -1;
        private int lastItemIndex = -1;

        public DropAreaUIElementBase(UIElement parent, PivotGridDropAreaBase dropArea)
            : base(parent)
        {
            this.Initialize(dropArea);
        }

        /// <summary>
        /// Resets the recorded indexes because a recycled element may now be bound to a different
        /// drop area.
        /// </summary>
        public void Initialize(PivotGridDropAreaBase dropArea)
        {
            this.PrimaryContext = dropArea;
            this.firstItemIndex = this.lastItemIndex = -1;
        }

        public PivotGridDropAreaBase DropArea
        {
            get
            {
                return this.PrimaryContext as PivotGridDropAreaBase;
            }
        }

        /// <summary>
        /// Falls back to an empty string when no drop area is bound.
        /// </summary>
        public string Text
        {
            get
            {
                PivotGridDropAreaBase dropArea = this.DropArea;

                if (null == dropArea)
                    return string.Empty;

                return dropArea.Text;
            }
        }

        private DropAreaScrollButtonUIElement ScrollButtonLeft
        {
            get
            {
                if (null == this.scrollButtonLeft)
                    this.scrollButtonLeft = new DropAreaScrollButtonUIElement(this, System.Windows.Forms.ArrowDirection.Left);

                return this.scrollButtonLeft;   
            }
        }

        private DropAreaScrollButtonUIElement ScrollButtonRight
        {
            get
            {
                if (null == this.scrollButtonRight)
                    this.scrollButtonRight = new DropAreaScrollButtonUIElement(this, System.Windows.Forms.ArrowDirection.Right);

                return this.scrollButtonRight;   
            }
        }

        /// <summary>
        /// Places items left to right after a left strip of the scroll-area width. Each item takes
        /// its resolved width plus a 3-pixel gap. Scroll buttons are centred in columns at either
        /// edge when the drop area reports them.
        /// </summary>
        protected override void PositionChildElements(UltraPivotGrid control, System.Drawing.Rectangle bounds, UIElementsCollection recycled)
        {
            PivotGridDropAreaBase dropArea = this.DropArea;

            if (null == dropArea)
                return;

            // The whole area is disabled while the grid's UI is locked.
            this.Enabled = !control.IsUILocked;

            System.Collections.Generic.IList<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaItem> items = dropArea.GetItems();

            if (0 == items.Count)
            {
                // If we have no items, simply display the text and return
                this.firstItemIndex = 0;
                // With no items, first=0 and last=-1, so GetDropItemIndex returns 0 from either
                // scroll strip.
                this.lastItemIndex = -1;
                // Only the flags needed to place and trim the text and to colour the border are
                // resolved for the empty-area text.
                AppearancePropFlags flags = (AppearancePropFlags)(AppearancePropFlags.TextHAlign | AppearancePropFlags.TextTrimming
                    | AppearancePropFlags.TextVAlign | AppearancePropFlags.BorderColor);
                AppearanceData appearance = new AppearanceData();
                control.AppearanceManager.ResolveDropAreaAppearance(ref appearance, ref flags, dropArea, this.UIRole);

                // Inflate by the border
                System.Drawing.Rectangle originalBounds = bounds;

                Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities.ApplyPadding(ref originalBounds, 
                    Infragistics.Win.UltraWinPivotGrid.Internal.Metrics.DropAreaPadding);

                // Now position the text
                this.PositionSubElements(control, originalBounds, recycled, this.Text, ref appearance);

                return;
            }

            bool hasScollLeft;
            bool hasScrollRight;
            int startIndex;

            // The drop area decides from the available size whether each scroll button is shown
            // and which item index the row starts at.
            dropArea.GetScrollInfo(bounds.Size, out hasScollLeft, out hasScrollRight, out startIndex);

            DropAreaScrollButtonUIElement button = null;
            Infragistics.Win.UltraWinPivotGrid.Internal.Metrics metrics = control.Metrics;

            System.Drawing.Size elementSize = System.Drawing.Size.Empty;
            System.Windows.Forms.Padding elementMargins = System.Windows.Forms.Padding.Empty;
            // The container width sets where items start, while elementSize.Width is used for the
            // scroll button columns and for the width reserved in availableWidth.
            System.Drawing.Size containerSize = metrics.TouchElementSizes.GetElementSize(
                Infragistics.Win.UltraWinPivotGrid.Internal.TouchElement.DropAreaScrollButtonAreaWidth, out elementSize, out elementMargins);

            System.Windows.Forms.Padding dropAreaPadding = Infragistics.Win.UltraWinPivotGrid.Internal.Metrics.DropAreaPadding;

            // Items start one strip width in from the left whether or not a left scroll button is
            // shown.
            int leftEdge = bounds.Left + containerSize.Width;
            // The gap between items; the same 3 pixels as the drop target strip placed in each
            // gap.
            int itemSpacing = 3;
            int itemHeight = metrics.DropAreaItemHeight;
            int extent = 0;
            int itemsHeight = metrics.DropAreaItemHeight;
            // Centres the row vertically. Example: Top 0, Height 30, item height 20 gives 15 - 10
            // = 5.
            int top = bounds.Top + bounds.Height / 2 - itemsHeight / 2;

            // Prepare available buttons metrics
            System.Drawing.Size scrollButtonSize = System.Drawing.Size.Empty;
            System.Windows.Forms.Padding scrollButtonPadding = System.Windows.Forms.Padding.Empty;
            System.Drawing.Size scrollButtonContainerSize = metrics.TouchElementSizes.GetElementSize(
                Infragistics.Win.UltraWinPivotGrid.Internal.TouchElement.DropAreaScrollButton, out scrollButtonSize, out scrollButtonPadding);

            // Add scroll buttons
            if (hasScollLeft)
            {
                button = this.ScrollButtonLeft;

                System.Drawing.Rectangle buttonContainerRect = bounds;
                buttonContainerRect.Width = elementSize.Width;

                // Built at the origin with the scroll button size, then centred in the left
                // column.
                System.Drawing.Rectangle buttonRect = new System.Drawing.Rectangle(0, 0, scrollButtonSize.Width, scrollButtonSize.Height);

                Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities.AlignRect(buttonContainerRect, ref buttonRect,
                    System.Drawing.ContentAlignment.MiddleCenter);

                button.Rect = buttonRect;

                this.ChildElements.Add(button);
            }

            // Now the items
            this.firstItemIndex = startIndex;

            // Reserves one button column on each side. Example: width 300 with 20-pixel columns
            // leaves 260.
            int availableWidth = bounds.Width - elementSize.Width * 2;

            // An item wider than the remaining width ends the row, unless it is the first one,
            // which is clamped so at least one item always shows. Example: 260 available, widths
            // 100,120,80: after 100 and 120, 34 is left, so 80 stops the loop and the last index
            // is the start index plus 1.
            for (int i = startIndex, count = items.Count; i < count; i++)
            {
                // Remember the last index
                this.lastItemIndex = i;

                Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaItem item = items[i];
                extent = item.SizeResolved.Width;

                if (extent > availableWidth)
                {
                    if (i > startIndex)
                    {
                        this.lastItemIndex = i - 1;
                        break;
                    }
                    else
                    {
                        // Clamping leaves SizeResolved wider than the element, which is what makes
                        // the item element show its full-text tooltip.
                        extent = availableWidth;
                    }
                }

                System.Drawing.Rectangle itemRect = new System.Drawing.Rectangle(leftEdge, top, extent, itemHeight);

                // Reuses an element from the previous layout when one is available and rebinds it
                // through Initialize; otherwise a new one is created.
                Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement element =
                    UIElementBase.Recycle(recycled, typeof(Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement)) as Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement;

                if (null == element)
                    element = new Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement(this, item);
                else
                    element.Initialize( item );

                element.Rect = itemRect;
                this.ChildElements.Add(element);

                // and add the drop target
                Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemDropTargetUIElement dropTarget =
                    UIElementBase.Recycle(recycled, typeof(Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemDropTargetUIElement)) as Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemDropTargetUIElement;
          
                // Created or initialized after element.Rect is assigned, because the strip's
                // position is computed from that rect.
                if ( null == dropTarget )
                    dropTarget = new Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemDropTargetUIElement( this, element );
                else
                    dropTarget.Initialize( element );

                this.ChildElements.Add( dropTarget );

                // Advances by the item plus the gap, so the next item's drop strip fills exactly
                // this gap.
                int spaceUsedByItem = extent + itemSpacing;
                leftEdge += spaceUsedByItem;
                availableWidth -= spaceUsedByItem;

                // Stops once the next start position is past the right edge.
                if (leftEdge > bounds.Right)
                    break;
            }

            if (hasScrollRight)
            {
                button = this.ScrollButtonRight;

                System.Drawing.Rectangle buttonContainerRect = bounds;
                // The right button column is flush with the right edge of the bounds.
                buttonContainerRect.X = bounds.Right - elementSize.Width;
                buttonContainerRect.Width = elementSize.Width;

                System.Drawing.Rectangle buttonRect = new System.Drawing.Rectangle(0, 0, scrollButtonSize.Width, scrollButtonSize.Height);

                Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities.AlignRect(buttonContainerRect, ref buttonRect,
                    System.Drawing.ContentAlignment.MiddleCenter);

                button.Rect = buttonRect;

                this.ChildElements.Add(button);
            }

        }

        /// <summary>
        /// Returns the insertion index for a drag at the given point. Scroll strips take priority,
        /// then any item or drop strip under the point; otherwise the item count, meaning append.
        /// </summary>
        internal int GetDropItemIndex(System.Drawing.Point clientPos)
        {
            System.Nullable<System.Windows.Forms.ArrowDirection> arrowDirection;

            // Hovering either edge strip targets the first visible slot on the left, or the slot
            // after the last visible item on the right.
            if (this.IsPointInScrollArea(clientPos, out arrowDirection))
			{
                // We need to use the first/last item index depending on the direction of the
                // button. this way if someone drags the item to the scroll area and waits over
                // the scroll button, it will be appropriately placed first/last.
                if ( arrowDirection.Value == System.Windows.Forms.ArrowDirection.Right )
                    return this.lastItemIndex + 1;
                else
                    return this.firstItemIndex;
			}

			// Get the item based on the ui element under the given point
			for ( UIElement uiElement = ((UIElement)this.ControlElement).ElementFromPoint( clientPos ); uiElement != null; uiElement = uiElement.Parent )
			{
				// The enclosing loop starts at the deepest element under the point and climbs
				// through parents, so a hit on an item's text or buttons still reaches the item
				// element.
				UIElements.DropAreaItemUIElement itemElement = uiElement as DropAreaItemUIElement;

				// In addition to the drop area item element, use the helper drop target element
				// which is used to assist with positioning the drag marker (it detects that the
				// point being accessed was to the left side of the DropAreaItemUIElement)
				if (itemElement == null)
				{
					UIElements.DropAreaItemDropTargetUIElement dropTargetElement = uiElement as DropAreaItemDropTargetUIElement;

					if ( dropTargetElement != null )
						itemElement = dropTargetElement.ItemElement;
				}

				if ( itemElement != null )
				{
					int index = -1;
					
					// The index comes from looking the item up by key in the drop area. If the key
					// is not found, the loop keeps climbing.
					if (this.DropArea.TryGetItem( itemElement.Item.Key, out index))
						return index;
				}
			}

            // If we made it here, just return the total number of items.
            System.Collections.Generic.IList<Infragistics.Win.UltraWinPivotGrid.PivotGridDropAreaItem> items = this.DropArea.GetItems();

            // Example: with three items the fallback is 3, inserting after the last item.
            return items.Count;
		}

		#region BorderStyle

		public override Infragistics.Win.UIElementBorderStyle BorderStyle
		{
			get
			{
				return UIElementBorderStyle.Solid;
			}
		}

		#endregion BorderStyle

        #region InitAppearance

        /// <summary>
        /// Resolves the requested properties through the grid's appearance manager for this drop
        /// area and role; nothing is resolved without a grid.
        /// </summary>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraPivotGrid pivotGrid = this.PivotGrid;

            if (null == pivotGrid)
                return;

            pivotGrid.AppearanceManager.ResolveDropAreaAppearance(ref appearance, ref requestedProps,
                this.DropArea, this.UIRole);
        }

        #endregion InitAppearance

        #region HotTrackContext

        /// <summary>
        /// Hot tracking is keyed on the drop area object, matching the reference comparison in
        /// HotTrackContextEquals.
        /// </summary>
        protected internal override object HotTrackContext
        {
            get
            {
                return this.DropArea;
            }
        }

        #endregion HotTrackContext

        internal override bool HotTrackContextEquals(object value)
        {
            return value == this.DropArea;
        }

        #region IsPointInScrollArea

        /// <summary>
        /// Tests strips of the scroll-area width at both edges of this element, whether or not
        /// buttons are shown. The left strip is checked first, so it wins if the strips overlap.
        /// Example: Rect X=0, Width=200, strip 20: x=190 gives Right, x=100 gives false with a null
        /// direction.
        /// </summary>
        internal bool IsPointInScrollArea(System.Drawing.Point clientPos, out System.Nullable<System.Windows.Forms.ArrowDirection> direction)
        {
            direction = null;

            UltraPivotGrid grid = this.PivotGrid;

            if (null == grid)
                return false;

            // do hittests to see if the mouse is over either of these regions
            System.Drawing.Size scrollButtonSize = System.Drawing.Size.Empty;
            System.Windows.Forms.Padding scrollButtonPadding = System.Windows.Forms.Padding.Empty;
            System.Drawing.Size containerSize = grid.Metrics.TouchElementSizes.GetElementSize(
                Infragistics.Win.UltraWinPivotGrid.Internal.TouchElement.DropAreaScrollButtonAreaWidth, out scrollButtonSize, out scrollButtonPadding);

            int stripWidth = containerSize.Width;

            System.Drawing.Rectangle rect = this.Rect;

            // left edge first
            System.Drawing.Rectangle leftRect = rect;
            leftRect.Width = stripWidth;

            System.Drawing.Rectangle rightRect = rect;
            rightRect.X = rightRect.Right - stripWidth;
            rightRect.Width = stripWidth;

            // first check the left edge
            if (leftRect.Contains(clientPos))
            {
                direction = System.Windows.Forms.ArrowDirection.Left;
            }
            else if (rightRect.Contains(clientPos))
            {
                direction = System.Windows.Forms.ArrowDirection.Right;
            }

            return direction.HasValue;
        }

        #endregion //IsPointInScrollArea

        /// <summary>
        /// Passes the double-click to the bound drop area; the base handler is not called.
        /// </summary>
        protected override void OnDoubleClick(bool adjustableArea)
        {
            PivotGridDropAreaBase dropArea = this.DropArea;

            if (null != dropArea)
                dropArea.OnDoubleClick();
        }

        #region UIRoleID

        /// <summary>
        /// Matches the bound drop area by reference against the grid's four drop areas in a fixed
        /// order. Returns null when there is no grid, no drop area, or no match.
        /// </summary>
        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            get
            {
                UltraPivotGrid grid = this.PivotGrid;
                PivotGridDropAreaBase dropArea = grid == null ? null : this.DropArea;

                if (dropArea == null)
                    return null;

                if (dropArea == grid.FilterDropArea)
                    return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.FilterDropArea;
                if (dropArea == grid.MeasureDropArea)
                    return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.MeasureDropArea;
                if (dropArea == grid.ColumnDropArea)
                    return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.ColumnDropArea;
                if (dropArea == grid.RowDropArea)
                    return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.RowDropArea;

                return null;
            }
        }

        #endregion //UIRoleID
    }
}
