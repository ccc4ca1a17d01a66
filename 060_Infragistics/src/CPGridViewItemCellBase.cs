/*
 * Builds the shared base for item cells in a grid and lays out their left, right, indent and
 * center content areas. Depending on the shadow and flat-side switches, the cell creates a
 * clipping container, and either a shadow view behind it or a nested flat-side view inside it.
 * ContentContainer points at whichever view should hold content. On SizeChanged the cell places
 * the shadow and container first and then runs LayoutContent. LayoutContent resolves paddings from
 * custom values or the theme's item guide, then calls virtual hooks that subclasses override to
 * place their views. With row highlighting on, hover and press states are forced onto every other
 * cell in the same row, and a flag keeps that forcing from spreading back.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// CPGridViewItemCellBase is an abstract base class for cells that will live in the CPGridView class.
    /// It provides left, right, center, and indent content areas.
    /// </summary>
    public abstract class CPGridViewItemCellBase : CPGridViewCellBase
    {
        /// <summary>
        /// Created only when SupportsShadow is true, and added before the container.
        /// LayoutShadowView sizes it on every size change.
        /// </summary>
        CPView _shadowView;
        /// <summary>
        /// Clipping view. In shadow mode it holds the content directly. In flat-side mode it holds
        /// the flat-side view and is made taller than the cell by the corner radius.
        /// </summary>
        CPView _containerView;
		/// <summary>
		/// Content host in flat-side mode. It is nested in the container and kept at the cell's own
		/// bounds.
		/// </summary>
		CPView _flatSideContainerView;
		
		/// <summary>
		/// SizeChanged compares FlatSideType against these values. Any other value, including
		/// FlatSideNone, leaves the container at the cell's size with all corners rounded.
		/// </summary>
		public static string FlatSideBottom = "bottom";
		public static string FlatSideTop = "top";
		public static string FlatSideNone = "none";

        /// <summary>
        /// Style key passed to CurrentTheme.ResolveItemGuide. The padding and layout members read
        /// SizingGuide directly, so they need a style that the theme resolves.
        /// </summary>
        readonly string _itemStyle;
        public object TagData;
        /// <summary>
        /// Last radius given to SetCornerRadius. SizeChanged uses it to push the flat-side
        /// container past one edge of the cell.
        /// </summary>
        double _crv;
        CPThemeColor _color;
        double _iconRestOpacity;
		/// <summary>
		/// Set on a cell while another cell forces its interaction state. While set, SizeChanged
		/// returns early and UpdateInteractionStates does not spread the state to the row again.
		/// </summary>
		bool _ignoreInteraction;

		public CPGridViewItemCellBase(string contextId, string itemGuideStyle, string identifier) : base(contextId, identifier)
        {
            _itemStyle = itemGuideStyle;
		}

        public override void Setup()
        {
            base.Setup();
			
			// Setup sets the custom paddings to -1 because their getters treat only values of 0 or
			// more as custom. Left at the default 0, they would override the guide values with
			// zero.
			FlatSideType = FlatSideBottom;
            _iconRestOpacity = 1;
            RestOpacity = CurrentTheme.RestOpacity;
            // Besides the radius, this call creates the container views through
            // EnsureContentContainer, so they already exist when the background color and shadow
            // are applied below.
            SetCornerRadius(CurrentTheme.ItemCornerRadius);
            PreferredCursor = CPCursors.Clickable;
            SupportsInteractionOpacity = true;

            CustomLeftEdgePadding = -1;
            CustomRightEdgePadding = -1;
            CustomNoRightContentEdgePadding = -1;
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            if (SupportsFixedBorderShadow)
            {
                CurrentTheme.ApplyLevel2Shadow(ShadowView);
            }
        }

        /// <summary>
        /// In flat-side mode the cell's own radius is left as is. The rounding comes from the
        /// clipping container, which SizeChanged extends past one edge so that edge appears square.
        /// </summary>
        public override void SetCornerRadius(double cornerRadius)
        {
            _crv = cornerRadius;
            if (!SupportsFlatSide)
            {
                base.SetCornerRadius(cornerRadius);
            }
            // Creates the inner views if needed, so the radius reaches them even on the first
            // call.
            EnsureContentContainer();
            if (_shadowView != null)
            {
                _shadowView.SetCornerRadius(cornerRadius);
            }

            if (_containerView != null)
            {
                _containerView.SetCornerRadius(cornerRadius);
            }
        }

        protected double ItemCornerRadius => _crv;


        /// <summary>
        /// In flat-side mode the cell's own background is skipped so that only the clipped, rounded
        /// inner views paint. Every inner view that exists gets the same color.
        /// </summary>
        public override void SetBackgroundColor(Color color)
        {
            if (!SupportsFlatSide)
            {
                base.SetBackgroundColor(color);
            }
            
            if (_shadowView != null)
            {
                _shadowView.SetBackgroundColor(color);
            }

            if (_containerView != null)
            {
                _containerView.SetBackgroundColor(color);
            }

            if (_flatSideContainerView != null)
            {
                _flatSideContainerView.SetBackgroundColor(color);
            }
        }

        protected override bool SupportsHighlightBackgroundView => true;

        /// <summary>
        /// Opacity used by LayoutButton when useRestOpacity is true. Setup initializes it from the
        /// theme.
        /// </summary>
        public double RestOpacity { get; set; }

        /// <summary>
        /// A cell that supports the flat side never gets a shadow view, even with the fixed border
        /// shadow enabled.
        /// </summary>
        protected virtual bool SupportsShadow => SupportsFixedBorderShadow && !SupportsFlatSide;
        protected virtual bool SupportsFlatSide => false;
		
        /// <summary>
        /// Read only in SizeChanged, so a change takes effect on the next size pass.
        /// </summary>
        public string FlatSideType { get; set; }

        /// <summary>
        /// Can return null when SupportsShadow is false, because no shadow view is created then.
        /// </summary>
        protected CPView ShadowView
        {
            get
            {
                EnsureContentContainer();
                return _shadowView;
            }
        }

        public virtual void HideShadow()
        {
            if (_shadowView != null)
            {
                _shadowView.IsHidden = true;
            }
        }

        public virtual void ShowShadow()
        {
            if (_shadowView != null)
            {
                _shadowView.IsHidden = false;
            }
        }

        /// <summary>
        /// Safe to call repeatedly, since each view is created only while its field is null. Which
        /// views are built depends on SupportsShadow and SupportsFlatSide at the time of the first
        /// call.
        /// </summary>
        public void EnsureContentContainer()
        {
            if (SupportsShadow)
            {
                if (_shadowView == null)
                {

                    _shadowView = new CPView(ContextId);
                    AddSubview(_shadowView);
                }

                if (_containerView == null)
                {
                    _containerView = new CPView(ContextId);
                    // Clipping cuts content and highlight views to the container's rounded
                    // corners.
                    _containerView.ClipToBounds = true;
                    AddSubview(_containerView);
                }
            }
            else if (SupportsFlatSide)
            {
                if (_containerView == null)
                {
                    _containerView = new CPView(ContextId);
                    _containerView.ClipToBounds = true;
                    AddSubview(_containerView);
					
                    // The cell also clips, so the extra corner-radius strip of the container that
                    // extends beyond the cell is cut off. That leaves one side square.
                    ClipToBounds = true;
                    SetBackgroundColor(CPTheme.ClearColor().Native);
                
					// This view sits inside the container and is offset by SizeChanged, so content
					// stays within the cell's bounds.
					_flatSideContainerView = new CPView(ContextId);
                    _containerView.AddSubview(_flatSideContainerView);
                }
            }
        }

        /// <summary>
        /// Target for content, highlight and drop views. It returns the flat-side view, the
        /// clipping container, or the cell itself when neither mode is active.
        /// </summary>
        public virtual CPView ContentContainer
        {
            get
            {
                EnsureContentContainer();
                if (SupportsFlatSide)
                {
                    return _flatSideContainerView;
                }
                else if (SupportsShadow)
                {
                    return _containerView;
                }

                return this;
            }
        }

        protected override CPViewBase ExternalDropTargetViewParent => ContentContainer;

        /// <summary>
        /// Height comes only from the style's item guide, not from the content.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            return SizingGuide.Height;
        }

        public override void ApplyInteractionColorSet(CPThemeColorSet colorSet)
        {
            base.ApplyInteractionColorSet(colorSet);
            SetColor(colorSet.Foreground);
        }

        /// <summary>
        /// A color whose Color value is 0 is replaced by a clone of the theme's foreground color
        /// before it is stored for ItemColor.
        /// </summary>
        public virtual void SetColor(CPThemeColor color)
        {
            if (color.Color == 0)
            {
                color = CurrentTheme.ForegroundColor.Clone();
            }

            _color = color;
        }

        protected CPThemeColor ItemColor => _color;

        /// <summary>
        /// Subclasses override these members to describe their content. LayoutContent reads them to
        /// reserve space and to choose which hooks to call.
        /// </summary>
        public virtual bool HasLeftContent => false;
        public virtual bool HasRightContent => false;
        public virtual int NumberOfItemsInRightContentArea => 0;
        public virtual int NumberOfItemsInLeftContentArea => 0;
        public virtual bool Indent { get; set; }
        public virtual int IndentLevel { get; set; }
        public virtual bool HasIndentContent => false;
        public virtual bool HasCenterContentArea => false;

        /// <summary>
        /// Order: the shadow is laid out, then the container, then the content. The content areas
        /// are measured inside ContentContainer, whose frame is set just before.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            if (_ignoreInteraction)
            {
                // size changes raised while another cell forces this cell's interaction state are ignored
                return;
            }

            base.SizeChanged(w, h);
            if (_shadowView != null)
            {
                LayoutShadowView(_shadowView, w, h);
            }

            if (_containerView != null)
            {
                double containerHeight = h;
                double containerY = 0;
                // Example with h = 40 and radius 8. Bottom: the container is at y 0 with height
                // 48, so the cell clips its lower rounded corners. Top: the container is at y -8
                // with height 48, so the upper corners fall outside.
                if (SupportsFlatSide)
                {
                    double flatSideY = 0;
                    if (FlatSideType == FlatSideBottom)
                    {
                        containerHeight += ItemCornerRadius;
                    } 
                    else if (FlatSideType == FlatSideTop)
                    {
                        containerY = -ItemCornerRadius;
                        containerHeight += ItemCornerRadius;
                        flatSideY = ItemCornerRadius;
                    }
                    
                    // Measured in container coordinates. flatSideY cancels containerY, so the
                    // content spans cell y 0 to h in both cases.
                    _containerView.MeasureView(_flatSideContainerView, 0, flatSideY, w, h, 1);
                }

                MeasureView(_containerView, 0, containerY, w, containerHeight, 1);
            }

            LayoutContent(w, h);
        }

        /// <summary>
        /// The fixed border shadow covers half the cell width, toward the scrolling columns. For
        /// example, with w = 200 a right-fixed cell's shadow covers x 0 to 100 and a left-fixed
        /// cell's shadow covers x 100 to 200. Height is reduced by the theme's Padding5.
        /// </summary>
        protected virtual void LayoutShadowView(CPView shadowView, double w, double h)
        {
            // If the cell supports the fixed border shadow and its path has neither fixed
            // direction, neither inner branch runs and the shadow is not measured.
            if (SupportsFixedBorderShadow && Path != null)
            {
                if (Path.FixedColumnDirection == CPGridViewFixedColumnDirection.Right)
                {
                    MeasureView(shadowView, 0, 0, w / 2, h - CurrentTheme.Padding5, 1);
                }
                else if (Path.FixedColumnDirection == CPGridViewFixedColumnDirection.Left)
                {
                    double shadowWidth = w / 2;
                    MeasureView(shadowView, w - shadowWidth, 0, shadowWidth, h - CurrentTheme.Padding5, 1);
                }
            }
            else
            {
                MeasureView(_shadowView, 0, 0, w, h, 1);
            }
        }

        /// <summary>
        /// Resolved from the theme on every access, so it follows the current theme. It is null
        /// when no style was given.
        /// </summary>
        public CPItemLayoutGuide SizingGuide => _itemStyle != null ? CurrentTheme.ResolveItemGuide(_itemStyle) : null;

        protected virtual bool SupportsLeftEdgeIndentPadding => false;
        protected virtual bool SupportsEdgePadding => true;

        /// <summary>
        /// Ex: If you are in a tree grid, give the parent rows a -1 edge padding
        /// </summary>
        public bool UseZeroLeftEdgePaddingWhenGridHasContentOffset { get; set; }
        public double CustomLeftEdgePadding { get; set; }
        /// <summary>
        /// Priority: zero when the flag is set and the grid has a left content offset, then a
        /// custom value of 0 or more, then the guide value if edge padding is supported, else 0.
        /// </summary>
        protected virtual double LeftEdgePadding
        {
            get
            {
                if (UseZeroLeftEdgePaddingWhenGridHasContentOffset)
                {
                    if (GridView != null && GridView.ContentOffsetLeft > 0)
                    {
                        return 0;
                    }
                }
                if (CustomLeftEdgePadding >= 0)
                {
                    return CustomLeftEdgePadding;
                }
                if (SupportsEdgePadding)
                {
                    return SizingGuide.LeftEdgePadding;
                }
                return 0;
            }
        }

        protected double DefaultLeftEdgePadding => SizingGuide.LeftEdgePadding;

        /// <summary>
        /// Unlike the edge paddings, only values above 0 count as custom here. A value of 0 falls
        /// back to LeftEdgePadding.
        /// </summary>
        public double CustomLeftContentPadding { get; set; }
        protected virtual double LeftContentPadding
        {
            get
            {
                if (CustomLeftContentPadding > 0)
                {
                    return CustomLeftContentPadding;
                }

                return LeftEdgePadding;
            }
        }
        /// <summary>
        /// Padding per indent level. It is dropped when a custom left edge padding is set, so
        /// indentation then comes only from IndentContentSize.
        /// </summary>
        protected virtual double IndentPadding
        {
            get
            {
                if (UseZeroLeftEdgePaddingWhenGridHasContentOffset)
                {
                    if (GridView != null && GridView.ContentOffsetLeft > 0)
                    {
                        return 0;
                    }
                }
                if (CustomLeftEdgePadding >= 0)
                {
                    return 0; // Don't use the indent padding if you have a custom left edge padding
                }
                if (SupportsEdgePadding)
                {
                    return SizingGuide.IndentPadding;
                }
                return 0;
            }
        }

        /// <summary>
        /// Added to the custom or guide right padding. It is not added when edge padding is
        /// unsupported and no custom value is set.
        /// </summary>
        public double AdditionalRightEdgePadding { get; set; }
        public double CustomRightEdgePadding { get; set; }
        protected virtual double RightEdgePadding
        {
            get
            {
                if (CustomRightEdgePadding >= 0)
                {
                    return CustomRightEdgePadding + AdditionalRightEdgePadding;
                }
                if (SupportsEdgePadding)
                {
                    return SizingGuide.RightEdgePadding + AdditionalRightEdgePadding;
                }
                return 0;
            }
        }

        public double CustomNoRightContentEdgePadding { get; set; }
        /// <summary>
        /// Used in place of RightEdgePadding to trim the center area when the cell has no right
        /// content.
        /// </summary>
        protected virtual double NoRightContentEdgePadding
        {
            get
            {
                if (CustomNoRightContentEdgePadding >= 0)
                {
                    return CustomNoRightContentEdgePadding;
                }
                if (SupportsEdgePadding)
                {
                    return SizingGuide.NoRightContentEdgePadding;
                }
                return 0;
            }
        }

        protected virtual double IndentContentSize => SizingGuide.ButtonGuide.Size;

        /// <summary>
        /// Highlight views go into ContentContainer so they are clipped to its rounded shape.
        /// </summary>
        protected override void AddHightlightBackgroundView(CPView view)
        {
            ContentContainer.AddSubview(view);
        }
        protected override void MeasureHighlightBackgroundView(CPView view, double w, double h)
        {
            ContentContainer.MeasureView(view, 0, 0, w, h, 1);
        }

        protected override CPViewBase PopupHightlightView => ContentContainer;

        protected virtual void LayoutContent(double w, double h)
        {
            // SmallDraggingMode replaces the normal layout entirely.
            if (SmallDraggingMode)
            {
                LayoutSmallDraggingMode(w, h);
            }
            else
            {
                LayoutContent(w, h, true);
            }
        }

        /// <summary>
        /// This lays out the small dragging mode, which by default lays out the grip handle in the middle
        /// of the row
        /// </summary>
        protected virtual void LayoutSmallDraggingMode(double w, double h)
        {
            // Only the left content is placed, centered in the row. Nothing is laid out when there
            // is no left content.
            if (HasLeftContent)
            {
                CPItemLayoutGuide guide = SizingGuide;

                // Example: w = 300 and button size 24 give x = 150 - 12 = 138.
                double ellipseX = w / 2 - ((guide.ButtonGuide.Size) / 2);
                LayoutLeftContentArea(0, ellipseX, guide);

                // The center area starts at x = w, the cell's right edge, so it lies past the
                // visible width.
                LayoutCenterContentArea(w, NativeUIUtility.Utility().Densify(300), h, guide);
            }
        }

        /// <summary>
        /// Walks left to right accumulating leftPadding, then places right items from the right
        /// edge, and returns the remaining center width. With callLayoutMethods false, only the
        /// width is computed and no hooks run.
        /// </summary>
        protected virtual double LayoutContent(double w, double h, bool callLayoutMethods)
        {
            /// This enables calculation only w/o performing the actual layout
            CPItemLayoutGuide guide = SizingGuide;
            double indentPadding = IndentPadding;
            double leftPadding = LeftEdgePadding;
            double centerContentArea = w;
            if (Indent)
            {
                // Example: IndentPadding 16, IndentLevel 2 and IndentContentSize 24 give
                // indentValue 32 and an indent area of 56.
                double indentValue = indentPadding * IndentLevel;
                double indentedSize = IndentContentSize;
                double indentAreaTotalSize = indentValue + indentedSize;
                // LeftEdgeIndentPadding is added here, before the indent content's x is computed.
                // It is added again below when there is no left content.
                if (SupportsLeftEdgeIndentPadding)
                {
                    leftPadding += guide.LeftEdgeIndentPadding;
                }

                if (HasIndentContent)
                {
                    if (callLayoutMethods)
                    {
                        LayoutIndentContentArea(leftPadding + indentValue, guide);
                    }
                }
                if (SupportsLeftEdgeIndentPadding && !HasLeftContent)
                { 
                    leftPadding += guide.LeftEdgeIndentPadding;
                }
                leftPadding += indentAreaTotalSize;
            }

            centerContentArea = w - leftPadding;

            if (HasLeftContent)
            {
                // At least one slot is reserved even if the count is 0. Each slot advances
                // leftPadding by one button width, and LeftContentPadding is added after the last
                // slot.
                int numberOfItemsInLeftContentArea = System.Math.Max(1, NumberOfItemsInLeftContentArea);
                for (int i = 0; i < numberOfItemsInLeftContentArea; i++)
                {
                    if (callLayoutMethods)
                    {
                        LayoutLeftContentArea(i, leftPadding, guide);
                    }
                    leftPadding += guide.ButtonGuide.Size;
                }
                leftPadding += LeftContentPadding;
            }
            else
            {
                // Without left content, the plain indent padding becomes the gap when the cell is
                // not indented.
                HideLeftContent();
                if (!Indent)
                {
                    leftPadding += indentPadding;
                }
                if (HasIndentContent)
                {
                    leftPadding += LeftContentPadding;
                }
            }

            centerContentArea = w - leftPadding;

            // Items are placed right to left. Each step moves right leftward and hands the item
            // its left x. For example, with w = 300, RightEdgePadding 8, size 24 and two items,
            // right goes 292 → 268 → 244, and the center width shrinks by 56 and then by 8.
            if (HasRightContent)
            {
                int numberOfItems = System.Math.Max(1, NumberOfItemsInRightContentArea);
                double right = w - RightEdgePadding;
                for (int i = 0; i < numberOfItems; i++)
                {
                    right = ResolveRightForItemAtIndex(i, right, guide);
                    if (callLayoutMethods)
                    {
                        LayoutRightContentArea(i, right, guide);
                    }
                }
                centerContentArea -= w- right;
                centerContentArea -= RightEdgePadding;
            } else
            {
                centerContentArea -= NoRightContentEdgePadding;
                HideRightContent();
                
            }

            if (HasCenterContentArea)
            {
                // The center hook runs only with a positive width, so a fully consumed row leaves
                // the center content where it was.
                if (callLayoutMethods)
                {
                    if (centerContentArea > 0)
                    {
                        LayoutCenterContentArea(leftPadding, centerContentArea, h, guide);
                    }
                }
            }

            return centerContentArea;
        }

        /// <summary>
        /// The default step is one button width. Subclasses widen it for wider items.
        /// </summary>
        protected virtual double ResolveRightForItemAtIndex(int index, double right, CPItemLayoutGuide guide)
        {
            return right - guide.ButtonGuide.Size;
        }

        protected virtual void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
        }

        protected virtual void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
        }

        protected virtual void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
        }

        protected virtual void HideRightContent()
        { }
        protected virtual void HideLeftContent()
        { }

        protected virtual void LayoutIndentContentArea(double x, CPItemLayoutGuide guide)
        {
        }

        /// <summary>
        /// Lays out the view only when index matches supportedIndex. Subclasses can chain calls per
        /// slot and fall through on false.
        /// </summary>
        protected bool LayoutButton(CPViewBase view, int supportedIndex, bool useRestOpacity, bool supportsInteractionOpacity, int index, double x, CPItemLayoutGuide guide)
        {
            return index == supportedIndex && LayoutButton(view, useRestOpacity, supportsInteractionOpacity, x, guide);
        }

        /// <summary>
        /// Places a square of button size, vertically centered. For example, with CurrentHeight 40
        /// and size 24, y = 8. Opacity is RestOpacity or 1, passed through ResolveOpacity.
        /// </summary>
        protected virtual bool LayoutButton(CPViewBase view, bool useRestOpacity, bool supportsInteractionOpacity, double x, CPItemLayoutGuide guide)
        {
            if (view != null)
            {
				double opacity = (double)(useRestOpacity ? RestOpacity : 1);
                double size = guide.ButtonGuide.Size;
				ContentContainer.MeasureView(view, x, CurrentHeight / 2 - size / 2, size, size, (ResolveOpacity(opacity, supportsInteractionOpacity)));
                return true;
            }

            return false;
        }
        public double IconRestOpacity
        {
            get { return _iconRestOpacity; }
            set { _iconRestOpacity = value; }
        }

        /// <summary>
        /// Name of a theme button guide. In this class only LayoutIcon uses it, via
        /// ResolveButtonGuide.
        /// </summary>
        public string OverrideButtonGuide { get; set; }
        protected virtual CPButtonLayoutGuide ResolveButtonGuide(CPItemLayoutGuide guide)
        {
            if (OverrideButtonGuide != null)
            {
                return CurrentTheme.ResolveButtonGuide(OverrideButtonGuide);
            }
            return guide.ButtonGuide;
        }

        /// <summary>
        /// Centers an icon of IconSize inside a button-wide slot that starts at x. For example, x =
        /// 268, slot 24 and icon 16 give x = 272.
        /// </summary>
        protected virtual bool LayoutIcon(CPViewBase view, int supportedIndex, int index, double x, CPItemLayoutGuide guide)
        {
            if (index == supportedIndex && view != null)
            {
                CPButtonLayoutGuide buttonGuide = ResolveButtonGuide(guide);
                double size = buttonGuide.IconSize;
                ContentContainer.MeasureView(view, x + buttonGuide.Size / 2 - size / 2, CurrentHeight / 2 - size / 2, size, size, ResolveOpacity(_iconRestOpacity, true));
                return true;
            }

            return false;
        }

        protected bool LayoutIconWithCornerRadius(CPView view, int supportedIndex, int index, double x, CPItemLayoutGuide guide)
        {
            if (index == supportedIndex && view != null)
            {
                CPButtonLayoutGuide buttonGuide = guide.ButtonGuide;
                double size = guide.ButtonGuide.IconSize;
                
                // A radius of half the icon size makes the square icon a circle.
                view.SetCornerRadius(size / 2);

                ContentContainer.MeasureView(view, x + buttonGuide.Size / 2 - size / 2, CurrentHeight / 2 - size / 2, size, size, ResolveOpacity(_iconRestOpacity, true));
                return true;
            }

            return false;
        }

        /// <summary>
        /// This determines whether or not a hover on one part of a row should highlight all of the parts of the row
        /// </summary>
        protected virtual bool SupportsRowHilighting
        {
            get { return false; }
        }

        /// <summary>
        /// Spreads this cell's state to each cell in the same row across the fixed-left, scrolling
        /// and fixed-right columns. It reuses one path object and calls Update before each lookup.
        /// </summary>
        protected override void UpdateInteractionStates(bool over, bool mouseDown)
        {
            base.UpdateInteractionStates(over, mouseDown);
            if (SupportsRowHilighting)
            {
                if (GridView != null)
                {
                    if (!_ignoreInteraction)
                    {
                        int rowIndex = Path.RowIndex;
                        int sectionIndex = Path.SectionIndex;

                        CPGridViewDatasourceHelper helper = GridView.GetDataSource();
                        int numberOfColumns = helper.GetNumberOfFixedLeftColumnsInGrid();

                        CPCellPath path = new CPCellPath(rowIndex, sectionIndex, 0, CPGridViewFixedColumnDirection.Left);

                        for (int i = 0; i < numberOfColumns; i++)
                        {
                            path.ColumnIndex = i;
                            UpdateStatesForCellAtPath(path, over, mouseDown);
                        }

                        numberOfColumns = helper.GetNumberOfColumnsInGrid();
                        path.FixedColumnDirection = CPGridViewFixedColumnDirection.None;

                        for (int i = 0; i < numberOfColumns; i++)
                        {
                            path.ColumnIndex = i;
                            UpdateStatesForCellAtPath(path, over, mouseDown);
                        }

                        numberOfColumns = helper.GetNumberOfFixedRightColumnsInGrid();
                        path.FixedColumnDirection = CPGridViewFixedColumnDirection.Right;

                        for (int i = 0; i < numberOfColumns; i++)
                        {
                            path.ColumnIndex = i;
                            UpdateStatesForCellAtPath(path, over, mouseDown);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same row walk as UpdateInteractionStates, but it refreshes every found cell, including
        /// this one.
        /// </summary>
        protected void RefreshRowData()
        {

            if (GridView != null)
            {
                if (SupportsRowHilighting)
                {
                    int rowIndex = Path.RowIndex;
                    int sectionIndex = Path.SectionIndex;

                    CPGridViewDatasourceHelper helper = GridView.GetDataSource();
                    int numberOfColumns = helper.GetNumberOfFixedLeftColumnsInGrid();

                    CPCellPath path = new CPCellPath(rowIndex, sectionIndex, 0, CPGridViewFixedColumnDirection.Left);

                    for (int i = 0; i < numberOfColumns; i++)
                    {
                        path.ColumnIndex = i;
                        RefreshCellData(path);
                    }

                    numberOfColumns = helper.GetNumberOfColumnsInGrid();
                    path.FixedColumnDirection = CPGridViewFixedColumnDirection.None;

                    for (int i = 0; i < numberOfColumns; i++)
                    {
                        path.ColumnIndex = i;
                        RefreshCellData(path);
                    }

                    numberOfColumns = helper.GetNumberOfFixedRightColumnsInGrid();
                    path.FixedColumnDirection = CPGridViewFixedColumnDirection.Right;

                    for (int i = 0; i < numberOfColumns; i++)
                    {
                        path.ColumnIndex = i;
                        RefreshCellData(path);
                    }
                }
            }
        }

        /// <summary>
        /// Every cell in the row must derive from this base for the cast. Null cells from
        /// CellAtPath are skipped.
        /// </summary>
        private void RefreshCellData(CPCellPath p)
        {
            p.Update();
            CPGridViewItemCellBase other = (CPGridViewItemCellBase)GridView.CellAtPath(p);
            if (other != null)
            {
                other.RefreshData();
            }
        }

        /// <summary>
        /// This cell is skipped because the base call has already set its own state.
        /// </summary>
        private void UpdateStatesForCellAtPath(CPCellPath p, bool over, bool mouseDown)
        {
            p.Update();
            CPGridViewItemCellBase other = (CPGridViewItemCellBase)GridView.CellAtPath(p);
            if (other != null && other != this)
            {

                // The flag is raised on the other cell, so its forced update does not start
                // another row walk or a size pass.
                other._ignoreInteraction = true;
                other.ForceInteractionState(over, mouseDown);
                other._ignoreInteraction = false;
            }
        }

        protected virtual bool SupportsFixedBorderShadow => false;

        public bool FixedBorderShadowDisabled { get; set; }

        /// <summary>
        /// The shadow shows only on the boundary column while content is scrolled beneath it. For a
        /// right-fixed column 0 with content 1000 and view 400, it shows while the offset is below
        /// 600. For the last left-fixed column, it shows while the offset is above 0.
        /// </summary>
        public override bool CellLocationChangedInViewport(double xPercent, double yPercent, double x, double y, double w, double h)
        {
            if (SupportsFixedBorderShadow)
            {
                bool shouldHideShadow = true;
                CPCellPath path = Path;
                if (!FixedBorderShadowDisabled && path != null)
                {
                    if (GridView != null)
                    {
                        CPGridViewDatasourceHelper helper = GridView.GetDataSource();
                        if (helper != null)
                        {
                            double contentOffsetX = GridView.GetContentOffsetX();
                            if (Path.FixedColumnDirection == CPGridViewFixedColumnDirection.Right)
                            {
                                if (path.ColumnIndex == 0)
                                {
                                    double contentWidth = GridView.GetContentWidth();
                                    double currentWidth = GridView.CurrentWidth;
                                    if (currentWidth < contentWidth && contentOffsetX < contentWidth - currentWidth)
                                    {
                                        shouldHideShadow = false;
                                    }
                                }
                            }
                            else if (Path.FixedColumnDirection == CPGridViewFixedColumnDirection.Left)
                            {
                                int numberOfFixedColumnsLeft = helper.GetNumberOfFixedLeftColumnsInGrid();

                                if (path.ColumnIndex == numberOfFixedColumnsLeft - 1)
                                {
                                    if (contentOffsetX > 0)
                                    {
                                        shouldHideShadow = false;
                                    }
                                }
                            }
                        }
                    }
                }
                if (shouldHideShadow)
                {
                    HideShadow();
                }
                else
                {
                    ShowShadow();
                }
            }
            return base.CellLocationChangedInViewport(xPercent, yPercent, x, y, w, h);
        }

        /// <summary>
        /// Clears the forced hover and press state so a detached cell does not keep it. The flag
        /// keeps this reset from spreading to the row.
        /// </summary>
        public override void OnDetached()
        {
            base.OnDetached();
            if (SupportsRowHilighting)
            {
                _ignoreInteraction = true;
                ForceInteractionState(false, false);
                _ignoreInteraction = false;
            }
        }
    }
}
