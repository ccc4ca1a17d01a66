/*
 * Renders one item inside a pivot grid drop area, plus its child buttons and a helper strip used
 * for drop hit-testing. The item element lays out its children in a fixed order: an optional
 * filter button column on the left, an optional remove button column on the right, and the item
 * text in the space between. Both buttons are created lazily and the same instances are re-added
 * on every layout. Each button finds its item through its ancestor item element. When no image is
 * configured, each button paints its own glyph using colours from its resolved appearance. Hot
 * tracking is handed back and forth between the buttons and the item object.
 */
namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    // ==================
    // DropAreaItemUIElement
    // ==================
    public class DropAreaItemUIElement : UIElementBase, IToolTipItem
    {
        /// <summary>
        /// Created on first access through RemoveButton and then kept, so every layout pass re-adds
        /// the same child instance rather than building a new one.
        /// </summary>
        private DropAreaItemRemoveButtonUIElement removeButton;
        private DropAreaItemFilterButtonUIElement filterButton;

        /// <summary>
        /// The item becomes the PrimaryContext that Item reads back, and the element registers
        /// itself as its own tooltip provider so its GetToolTipInfo is the one consulted.
        /// </summary>
        public DropAreaItemUIElement(UIElement parent, PivotGridDropAreaItem item)
            : base(parent)
        {
            this.Initialize(item);

            this.ToolTipItem = this;
        }

        /// <summary>
        /// Called from the constructor and again when the drop area's layout recycles this element
        /// for a possibly different item, so it only swaps the context and keeps the lazily created
        /// buttons.
        /// </summary>
        internal void Initialize(PivotGridDropAreaItem item)
        {
            this.PrimaryContext = item;
        }

        private DropAreaItemRemoveButtonUIElement RemoveButton
        {
            get
            {
                if (null == this.removeButton)
                    this.removeButton = new DropAreaItemRemoveButtonUIElement(this);

                return this.removeButton;
            }
        }

        private DropAreaItemFilterButtonUIElement FilterButton
        {
            get
            {
                if (null == this.filterButton)
                    this.filterButton = new DropAreaItemFilterButtonUIElement(this);

                return this.filterButton;
            }
        }

        /// <summary>
        /// Yields null when the PrimaryContext is not a PivotGridDropAreaItem; layout, appearance
        /// and tooltip code all return early or skip their work on null.
        /// </summary>
        public PivotGridDropAreaItem Item
        {
            get
            {
                return this.PrimaryContext as PivotGridDropAreaItem;
            }
        }

        /// <summary>
        /// Splits the padded bounds into columns from the outside in. Example: padded area X=10,
        /// Width=100, filter container 16 wide, remove container 14 wide; the filter column is
        /// 10..26, the text area becomes X=26, Width=84, the remove column starts at 26+84-14=96,
        /// and the text shrinks to Width=70, ending at 96.
        /// </summary>
        protected override void PositionChildElements(UltraPivotGrid control, System.Drawing.Rectangle bounds, UIElementsCollection recycled)
        {
            PivotGridDropAreaItem item = this.Item;

            if (null == item)
                return;

            // Working copy that each button column shrinks in turn; whatever is left at the end is
            // the text area.
            System.Drawing.Rectangle originalBounds = bounds;

            Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities.ApplyPadding(ref originalBounds,
                Infragistics.Win.UltraWinPivotGrid.Internal.Metrics.DropAreaItemPadding);

            // Position the children first so we know what kind of space we have
            Infragistics.Win.UltraWinPivotGrid.Internal.Metrics metrics = control.Metrics;

            if (item.SupportsFiltering)
            {
                // Set filter button size
                System.Drawing.Size elementSize = System.Drawing.Size.Empty;
                System.Windows.Forms.Padding elementMargins = System.Windows.Forms.Padding.Empty;
                // The returned size is the column (container) the button lives in, while the
                // smaller visible button size comes back through elementSize; the margins are not
                // used here.
                System.Drawing.Size containerSize = metrics.TouchElementSizes.GetElementSize(
                    Infragistics.Win.UltraWinPivotGrid.Internal.TouchElement.FilterButton, out elementSize, out elementMargins);

                System.Drawing.Rectangle buttonContainerRect = originalBounds;
                buttonContainerRect.Width = containerSize.Width;
                // Moves the text area right by the full column width so the text starts after the
                // filter button.
                originalBounds.X += containerSize.Width;
                originalBounds.Width -= containerSize.Width;

                System.Drawing.Rectangle buttonRect = buttonContainerRect;

                buttonRect.Size = elementSize;

                // The button starts at the column's origin with its own size and is then centred
                // inside the column both ways.
                Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities.AlignRect(buttonContainerRect, ref buttonRect,
                    System.Drawing.ContentAlignment.MiddleCenter);

                Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemFilterButtonUIElement element = this.FilterButton;
                element.Rect = buttonRect;
                this.ChildElements.Add(element);
            }

            // Only remove button may be displayed. Filter button may be turned off.
            if (item.AllowRemove)
            {
                System.Drawing.Size elementSize = System.Drawing.Size.Empty;
                System.Windows.Forms.Padding elementMargins = System.Windows.Forms.Padding.Empty;
                System.Drawing.Size containerSize = metrics.TouchElementSizes.GetElementSize(
                    Infragistics.Win.UltraWinPivotGrid.Internal.TouchElement.DropAreaItemRemoveButton, out elementSize, out elementMargins);

                System.Drawing.Rectangle buttonContainerRect = originalBounds;
                // Measured from the right edge of the area that remains, which already excludes
                // any filter column.
                buttonContainerRect.X = originalBounds.Right - containerSize.Width;
                buttonContainerRect.Width = containerSize.Width;

                System.Drawing.Rectangle buttonRect = buttonContainerRect;

                buttonRect.Size = elementSize;

                // Aligned TopCenter rather than MiddleCenter, so the remove button sits at the top
                // of its column.
                Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities.AlignRect(buttonContainerRect, ref buttonRect,
                    System.Drawing.ContentAlignment.TopCenter);

                Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemRemoveButtonUIElement element = this.RemoveButton;
                element.Rect = buttonRect;
                this.ChildElements.Add(element);

                // The width is reduced only after the column's X has been taken from Right; doing
                // it earlier would move the column left by its own width.
                originalBounds.Width -= containerSize.Width;
            }

            // Only the properties flagged by PositioningPropFlags are resolved here, and the
            // resulting appearance drives how the text sub-elements are positioned.
            AppearanceData appearance = new AppearanceData();
            AppearancePropFlags flags = PositioningPropFlags;
            this.InitAppearance(ref appearance, ref flags);

            // Now position the text
            this.PositionSubElements(control, originalBounds, recycled, item.Text, ref appearance);
        }

        /// <summary>
        /// Resolves through the grid's appearance manager using the item, its state and this
        /// element's UIRole. Returns with nothing resolved when there is no grid or no item.
        /// </summary>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraPivotGrid grid = this.PivotGrid;

            if (null == grid)
                return;

            PivotGridDropAreaItem item = this.Item;

            if (null == item)
                return;

            grid.AppearanceManager.ResolveDropAreaItemAppearance(ref appearance, ref requestedProps,
                item, item.State, this.UIRole);

            // Setting the flags to zero leaves no property marked as still requested when control
            // returns to the caller.
            requestedProps = 0;
        }

        public override UIElementBorderStyle BorderStyle
        {
            get
            {
                return UIElementBorderStyle.Solid;
            }
        }

        /// <summary>
        /// Hot tracking is keyed on the item object, not on this element. The remove and filter
        /// buttons hand this same item back to the grid when the pointer leaves them.
        /// </summary>
        protected internal override object HotTrackContext
        {
            get
            {
                return this.Item;
            }
        }

        internal override bool HotTrackContextEquals(object value)
        {
            // Reference comparison against the same object HotTrackContext returns.
            return value == this.Item;
        }

        #region IToolTipItem Members

        /// <summary>
        /// A balloon with the full text appears only when the item's resolved width exceeds the
        /// element's width. That happens when the drop area layout clamps a wide first item.
        /// Example: SizeResolved.Width 120 in a 90-pixel rect shows the tooltip; 80 in 90 shows
        /// none.
        /// </summary>
        ToolTipInfo IToolTipItem.GetToolTipInfo(System.Drawing.Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo info)
        {
            PivotGridDropAreaItem item = this.Item;

            if (item != null)
            {
                if (item.SizeResolved.Width > this.Rect.Width && this.ShowToolTips)
                {
                    info.ToolTipText = item.Text;
                    info.DisplayStyle = ToolTipDisplayStyle.BalloonTip;
                }
            }
            return info;
        }

        #endregion
        #region UIRoleID

        /// <summary>
        /// Derives the item's role from the role of the enclosing drop area element. Returns null
        /// when there is no grid, no drop-area ancestor, or a drop-area role outside the four
        /// mapped here.
        /// </summary>
        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            get
            {
                UltraPivotGrid grid = this.PivotGrid;
                if (grid == null)
                    return null;

                Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? roleID;

                // GetAncestor climbs the parent chain; the cast yields null if no
                // DropAreaUIElementBase is above this element.
                DropAreaUIElementBase dropAreaUIElement = this.GetAncestor(typeof(DropAreaUIElementBase)) as DropAreaUIElementBase;
                roleID = dropAreaUIElement == null ? null : dropAreaUIElement.UIRoleID;
                if (!roleID.HasValue)
                    return null; // We should never be here.

                Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? itemRoleID = null;
                switch (roleID.Value)
                {
                    case Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.FilterDropArea:
                        itemRoleID = Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.FilterDropAreaItem;
                        break;

                    case Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.ColumnDropArea:
                        itemRoleID = Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.ColumnDropAreaItem;
                        break;

                    case Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.RowDropArea:
                        itemRoleID = Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.RowDropAreaItem;
                        break;

                    case Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.MeasureDropArea:
                        itemRoleID = Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.MeasureDropAreaItem;
                        break;
                }

                return itemRoleID;
            }
        }

        #endregion //UIRoleID
    }

    // ==================
    // DropAreaItemRemoveButtonUIElement
    // ==================
    public class DropAreaItemRemoveButtonUIElement : UIElementBase, IToolTipItem
    {
        /// <summary>
        /// Registers itself as the tooltip provider so the remove tooltip text below is used.
        /// </summary>
        public DropAreaItemRemoveButtonUIElement(UIElement parent)
            : base(parent)
        {
            this.ToolTipItem = this;
        }

        /// <summary>
        /// Combines flags: Updating while the grid's UI is locked, and HotTrackingDirect while the
        /// pointer is over this button. Example: locked and hovered gives Updating |
        /// HotTrackingDirect; neither gives Normal. With no grid it is always Normal.
        /// </summary>
        internal Infragistics.Win.UltraWinPivotGrid.Internal.UIStates State
        {
            get
            {
                UltraPivotGrid grid = this.Control as UltraPivotGrid;
                if (grid == null)
                    return Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.Normal;

                Infragistics.Win.UltraWinPivotGrid.Internal.UIStates state = Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.Normal;

                if (grid.IsUILocked)
                    state |= Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.Updating;

                if (this.IsHotTracking)
                    state |= Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.HotTrackingDirect;

                return state;
            }
        }

        /// <summary>
        /// Looks the item up through the element's context chain; used when hot tracking is handed
        /// back to the grid.
        /// </summary>
        internal PivotGridDropAreaItem Item
        {
            get
            {
                return this.GetContext(typeof(PivotGridDropAreaItem)) as PivotGridDropAreaItem;
            }
        }

        /// <summary>
        /// Unlike Item, this takes the item from the ancestor DropAreaItemUIElement before
        /// resolving the remove-button appearance with the current State and role.
        /// </summary>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraPivotGrid grid = this.PivotGrid;

            if (null == grid)
                return;

            Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement itemElement = this.GetAncestor(typeof(Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement)) as Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement;
            PivotGridDropAreaItem item = itemElement.Item;

            if (null == item)
                return;

            grid.AppearanceManager.ResolveDropAreaRemoveItemButtonAppearance(ref appearance, ref requestedProps,
                        item, this.State, this.UIRole);
        }

        /// <summary>
        /// Reports an image element only when Image is non-null; otherwise DrawForeground paints
        /// the built-in glyph.
        /// </summary>
        protected override bool AddImageElement(out System.Drawing.Image image)
        {
            image = this.Image;

            return (null != image);
        }

        /// <summary>
        /// With no image, draws a box of the fixed DropAreaItemRemoveButtonSize centred inside
        /// RectInsideBorders. It is filled with the back colour, outlined in the border colour and
        /// crossed by two diagonal 2-pixel lines in the fore colour.
        /// </summary>
        protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
            if (this.HasImage == true)
            {
                base.DrawForeground(ref drawParams);
                return;
            }

            // otherwise draw our own image
            System.Drawing.Color backColor = drawParams.AppearanceData.BackColor;
            System.Drawing.Color foreColor = drawParams.AppearanceData.ForeColor;
            System.Drawing.Color borderColor = drawParams.AppearanceData.BorderColor;
            System.Drawing.Graphics g = drawParams.Graphics;

            // The previous smoothing mode is restored at the end so later drawing on the same
            // Graphics is not left antialiased.
            System.Drawing.Drawing2D.SmoothingMode oldSmoothingMode = g.SmoothingMode;
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;

            // The rectangle starts at the origin with the fixed size, and the two Adjust calls
            // move it to the centre of the inner rect.
            System.Drawing.Rectangle imageRect = new System.Drawing.Rectangle(System.Drawing.Point.Empty,
                Infragistics.Win.UltraWinPivotGrid.Internal.Metrics.DropAreaItemRemoveButtonSize);

            HAlign horzAlign = HAlign.Center;
            VAlign vertAlign = VAlign.Middle;
            DrawUtility.AdjustHAlign(horzAlign, ref imageRect, this.RectInsideBorders);
            DrawUtility.AdjustVAlign(vertAlign, ref imageRect, this.RectInsideBorders);

            // Back colour is painted only inside the glyph box, because DrawBackColor and
            // DrawImageBackground are overridden to do nothing.
            using (System.Drawing.SolidBrush fillBrush = new System.Drawing.SolidBrush(backColor))
                g.FillRectangle(fillBrush, imageRect);

            using (System.Drawing.Pen borderPen = new System.Drawing.Pen(borderColor))
                g.DrawRectangle(borderPen, imageRect);

            using (System.Drawing.Pen foreColorPen = new System.Drawing.Pen(foreColor, 2))
            {
                // Insets the cross 2 pixels on each side so the diagonals stay inside the border.
                // Example: a 10x10 box at (x,y) becomes 6x6 at (x+2,y+2).
                imageRect.Inflate(-2,-2);

                g.DrawLine(foreColorPen, new System.Drawing.Point(imageRect.Left, imageRect.Top), new System.Drawing.Point(imageRect.Right, imageRect.Bottom));
                g.DrawLine(foreColorPen, new System.Drawing.Point(imageRect.Left, imageRect.Bottom), new System.Drawing.Point(imageRect.Right, imageRect.Top));
            }

            g.SmoothingMode = oldSmoothingMode;
        }

        /// <summary>
        /// Ignored while the grid's UI is locked, the same condition State reports as Updating.
        /// Otherwise it asks the item's own drop area to remove the item, then runs the base click
        /// handling.
        /// </summary>
        protected override void OnClick()
        {
            UltraPivotGrid grid = this.PivotGrid;

            if (null == grid || grid.IsUILocked)
                return;

            System.Drawing.Rectangle clientRect = this.RectInsideBorders;

            Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement itemElement = this.GetAncestor(typeof(Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement)) as Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement;
            PivotGridDropAreaItem item = itemElement.Item;

            if (null != item)
                item.DropArea.RemoveItem(item);

            base.OnClick();
        }

        /// <summary>
        /// The button is its own hot-track context, so hovering it is tracked apart from the item
        /// element, whose context is the item.
        /// </summary>
        protected internal override object HotTrackContext
        {
            get
            {
                return this;
            }
        }

        /// <summary>
        /// When the pointer leaves the button, the grid's hot-track context is set back to the
        /// item. That is the value the parent item element uses as its own context.
        /// </summary>
        internal override void OnHotTrackingStatusChanged(bool isHotTracking)
        {
            base.OnHotTrackingStatusChanged(isHotTracking);

            if (!isHotTracking)
            {
                UltraPivotGrid grid = this.PivotGrid;
                grid.HotTrackContext = this.Item;
            }
        }

        /// <summary>
        /// Left empty so no default background fills the button area; only the glyph area gets the
        /// back colour.
        /// </summary>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // We'll draw the back color ourselves
        }

        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
            // We'll draw the back color ourselves
        }

        #region IToolTipItem Members

        /// <summary>
        /// Shows the localized "Tooltip_Remove" text as a balloon when tooltips are enabled;
        /// otherwise the incoming info is returned unchanged.
        /// </summary>
        ToolTipInfo IToolTipItem.GetToolTipInfo(System.Drawing.Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo info)
        {
            if (this.ShowToolTips == true)
            {
                info.DisplayStyle = ToolTipDisplayStyle.BalloonTip;
                info.ToolTipText = Infragistics.Shared.SR.GetString("Tooltip_Remove");
            }

            return info;
        }

        #endregion
        #region UIRoleID

        /// <summary>
        /// Fixed role that the appearance resolution uses through UIRole.
        /// </summary>
        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            get
            {
                return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.DropAreaItemRemoveButton;
            }
        }

        #endregion //UIRoleID
    }

    /// <summary>
    /// Filter button for a filterable item: same state, hot-tracking and image rules as the remove
    /// button, but drawn as a funnel and opening the filter selector on click.
    /// </summary>
    public class DropAreaItemFilterButtonUIElement : UIElementBase, IToolTipItem
    {
        public DropAreaItemFilterButtonUIElement(UIElement parent)
            : base(parent)
        {
            this.ToolTipItem = this;
        }

        /// <summary>
        /// Same flag rules as the remove button: Updating while the UI is locked, HotTrackingDirect
        /// while hovered.
        /// </summary>
        internal Infragistics.Win.UltraWinPivotGrid.Internal.UIStates State
        {
            get
            {
                UltraPivotGrid grid = this.Control as UltraPivotGrid;
                if (grid == null)
                    return Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.Normal;

                Infragistics.Win.UltraWinPivotGrid.Internal.UIStates state = Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.Normal;

                if (grid.IsUILocked)
                    state |= Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.Updating;

                if (this.IsHotTracking)
                    state |= Infragistics.Win.UltraWinPivotGrid.Internal.UIStates.HotTrackingDirect;

                return state;
            }
        }

        internal PivotGridDropAreaItem Item
        {
            get
            {
                return this.GetContext(typeof(PivotGridDropAreaItem)) as PivotGridDropAreaItem;
            }
        }

        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraPivotGrid grid = this.PivotGrid;

            if (null == grid)
                return;

            Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement itemElement = this.GetAncestor(typeof(Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement)) as Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement;
            // The cast yields null for items that are not PivotGridDropAreaFilterableItem, and
            // appearance resolution is then skipped.
            PivotGridDropAreaFilterableItem item = itemElement.Item as PivotGridDropAreaFilterableItem;

            if (null == item)
                return;

            grid.AppearanceManager.ResolveDropAreaItemFilterButtonAppearance(ref appearance, ref requestedProps,
                        item, this.State, this.UIRole);
        }

        protected override bool AddImageElement(out System.Drawing.Image image)
        {
            image = this.Image;

            return (null != image);
        }

        /// <summary>
        /// With no image, draws a funnel polygon of the fixed DropAreaItemFilterButtonSize centred
        /// inside RectInsideBorders, filled with the back colour and outlined in the border colour.
        /// </summary>
        protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
            if (this.HasImage == true)
            {
                base.DrawForeground(ref drawParams);
                return;
            }

            // otherwise draw our own image
            System.Drawing.Color backColor = drawParams.AppearanceData.BackColor;
            System.Drawing.Color borderColor = drawParams.AppearanceData.BorderColor;
            System.Drawing.Graphics g = drawParams.Graphics;

            System.Drawing.Drawing2D.SmoothingMode oldSmoothingMode = g.SmoothingMode;
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;

            System.Drawing.Rectangle imageRect = new System.Drawing.Rectangle(System.Drawing.Point.Empty,
                Infragistics.Win.UltraWinPivotGrid.Internal.Metrics.DropAreaItemFilterButtonSize);

            HAlign horzAlign = HAlign.Center;
            VAlign vertAlign = VAlign.Middle;
            DrawUtility.AdjustHAlign(horzAlign, ref imageRect, this.RectInsideBorders);
            DrawUtility.AdjustVAlign(vertAlign, ref imageRect, this.RectInsideBorders);


            // Centre of the box. Example: imageRect (0,0,10,12) gives (5,6), and the points become
            // (0,0),(10,0),(6,8),(6,12),(4,12),(4,8),(0,0). That is a wedge narrowing to a 2-pixel
            // stem that runs from 2 pixels below centre to the bottom.
            System.Drawing.Point innerPoint = new System.Drawing.Point(imageRect.X + imageRect.Width / 2, imageRect.Y + imageRect.Height / 2);

            System.Drawing.Point[] points = new System.Drawing.Point[] {
                new System.Drawing.Point(imageRect.X, imageRect.Top),
                new System.Drawing.Point(imageRect.Right, imageRect.Top),
                new System.Drawing.Point(innerPoint.X+1, innerPoint.Y+2),
                new System.Drawing.Point(innerPoint.X+1, imageRect.Bottom),
                new System.Drawing.Point(innerPoint.X-1, imageRect.Bottom),
                new System.Drawing.Point(innerPoint.X-1, innerPoint.Y+2),
                new System.Drawing.Point(imageRect.X, imageRect.Top)
            };

            using(System.Drawing.Brush brush = new System.Drawing.SolidBrush(backColor))
                g.FillPolygon(brush, points);

            using (System.Drawing.Pen pen = new System.Drawing.Pen(borderColor))
                g.DrawPolygon(pen, points);

            g.SmoothingMode = oldSmoothingMode;
        }

        /// <summary>
        /// Ignored while the grid's UI is locked. The filter selector is anchored to the whole item
        /// element's rect, not the button's, and nothing opens for a non-filterable item.
        /// </summary>
        protected override void OnClick()
        {
            UltraPivotGrid grid = this.PivotGrid;

            if (null == grid || grid.IsUILocked)
                return;

            System.Drawing.Rectangle clientRect = this.RectInsideBorders;

            Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement itemElement = this.GetAncestor(typeof(Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement)) as Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaItemUIElement;
            PivotGridDropAreaFilterableItem item = itemElement.Item as PivotGridDropAreaFilterableItem;

            if (null != item)
                item.ShowFilterSelector(itemElement.Rect);

            base.OnClick();
        }

        protected internal override object HotTrackContext
        {
            get
            {
                return this;
            }
        }

        /// <summary>
        /// Hands hot tracking back to the item when the pointer leaves, as the remove button does.
        /// </summary>
        internal override void OnHotTrackingStatusChanged(bool isHotTracking)
        {
            base.OnHotTrackingStatusChanged(isHotTracking);

            if (!isHotTracking)
            {
                UltraPivotGrid grid = this.PivotGrid;
                grid.HotTrackContext = this.Item;
            }
        }

        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // We'll draw the back color ourselves
        }

        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
            // We'll draw the back color ourselves
        }

        #region IToolTipItem Members

        ToolTipInfo IToolTipItem.GetToolTipInfo(System.Drawing.Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo info)
        {
            if (this.ShowToolTips == true)
            {
                info.DisplayStyle = ToolTipDisplayStyle.BalloonTip;
                info.ToolTipText = Infragistics.Shared.SR.GetString("Tooltip_Filter");
            }

            return info;
        }

        #endregion
        #region UIRoleID

        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            get
            {
                return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.FilterButton;
            }
        }

        #endregion //UIRoleID

        #region SupportsGestures

        internal protected override bool SupportsGestures
        {
            get
            {
                return false;
            }
        }

        #endregion //SupportsGestures
    }

    /// <summary>
    /// Invisible 3-pixel strip just left of an item element. All drawing is suppressed, and a hit
    /// on it is resolved to its item element when computing a drop index.
    /// </summary>
    public class DropAreaItemDropTargetUIElement : UIElementBase
    {
        private DropAreaItemUIElement itemElement;

        public DropAreaItemDropTargetUIElement(UIElement parent, DropAreaItemUIElement itemElement)
            : base(parent)
        {
            this.Initialize(itemElement);            
        }

        /// <summary>
        /// The strip is derived from the item element's Rect at call time, so that Rect must
        /// already be set; the drop area layout assigns it first. Example: item at X=40 gives a
        /// strip from X=37, 3 wide, with the item's top and height, filling the 3-pixel gap between
        /// items.
        /// </summary>
        public void Initialize(DropAreaItemUIElement itemElement)
        {
            this.itemElement = itemElement;

            System.Drawing.Rectangle rect = this.itemElement.Rect;
            rect.X -= 3;
            rect.Width = 3;

            this.Rect = rect;
        }   

        internal DropAreaItemUIElement ItemElement
        {
            get
            {
                return this.itemElement;
            }
        }

        protected override void DrawBorders(ref UIElementDrawParams drawParams)
        {
        }

        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
        }

        protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
        {
        }

        protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
        }      
        
        #region UIRoleID

        /// <summary>
        /// No role, so no style is resolved for this helper element.
        /// </summary>
        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            get
            {
                return null;
            }
        }

        #endregion //UIRoleID
    }
}
