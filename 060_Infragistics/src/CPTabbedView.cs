/*
 * A tabbed container that shows one page at a time, under a header strip of tab buttons that can
 * scroll sideways. Each added page is put in a clipping wrapper, and the wrappers sit side by side
 * at multiples of the view width, so changing the page slides them. Several parallel lists stay
 * index-aligned per tab. NavigateToItem switches focus and fonts, then runs MeasureTabs (labels,
 * selection line and action buttons) and MeasurePages (the slide), either directly or inside an
 * animation. SizeChanged triggers a full layout, and the scroll chevrons show only while the mouse
 * is over the view and the tabs overflow.
 */
namespace Infragistics {
    using System;

    /// <summary>
    /// Has two modes, fixed at construction. Text mode draws labelled tabs with an accent
    /// underline. Icon-only mode draws tooltip-only tabs inside a rounded border, with a filled
    /// highlight behind the selected one.
    /// </summary>
    public class CPTabbedView : CPViewBase {
        private float _fontSize;
        private System.Windows.Media.FontFamily _font;
        private System.Windows.Media.FontFamily _selectedFont;
        /// <summary>
        /// _items, _actualViews, _labels, _buttonsForTabs and _buttonOrder stay aligned, so entry i
        /// of each belongs to tab i. AddItem appends to all of them and RemoveItemAtIndex removes
        /// from all of them.
        /// </summary>
        private CPList _items; //of CPView
        private CPList _actualViews; //of CPViewBase
        private CPList _labels; //of CPLabel
        /// <summary>
        /// Index of the selected tab. It stays 0 when there are no tabs, and after the selected tab
        /// is removed.
        /// </summary>
        private int _currentPage;
        private CPView _header;
        private CPView _selectedLine;
        private CPViewBase _backgroundLine;
        private CPViewBase _sepLine;
        private double _selectedLineHeight;
        /// <summary>
        /// The single navigation callback. AddTabNavigatedHandler replaces it rather than adding
        /// another.
        /// </summary>
        private IntBlock _tabNavigated;
        private double _tabAdditionalPadding;
        private double _tabSpacing;
        /// <summary>
        /// Holds the generated tag of each label in tab order, so ItemClicked can turn a clicked
        /// label back into its current index.
        /// </summary>
        private CPList _buttonOrder; //of tag data
        /// <summary>
        /// Stored as an int, so SetSeparatorSize truncates fractions (1.5 becomes 1).
        /// </summary>
        private int _sepLineHeight;
        private CPScrollView _tabAreaScrollView;
        private CPViewBase _tabAreaContainer;
        /// <summary>
        /// Holds one CPList of CPTabButton per tab; those buttons are shown only while their tab is
        /// selected.
        /// </summary>
        private CPList _buttonsForTabs;
        public double HeaderHeight;
        public double IconSize;
        /// <summary>
        /// Stays null until SetButtons; these buttons are shown together with the selected tab's
        /// own buttons.
        /// </summary>
        private CPList _alwaysVisibleButtons;
        /// <summary>
        /// Created on first use by AddButtonAfterTabs. These buttons live inside the scrolling
        /// container and follow the last tab.
        /// </summary>
        private CPList _postTabsButtons;
        private double _selectedOpacity;
        private double _nonSelectedOpacity;
        private CPIconButton _leftButton;
        private CPIconButton _rightButton;
        private bool _iconOnlyMode;
        private CPView _borderView;
        public bool IgnoreShadow;
        private bool _showSelectedTabLineAbove;
        /// <summary>
        /// Set by MeasureTabs to the header height. It is doubled when the action buttons wrap to a
        /// second row and set to 0 when the header auto-hides. MeasurePages uses it as the top of
        /// the pages.
        /// </summary>
        private double _currentTabHeight;

        public CPTabbedView(string contextId) : this(contextId, false) {

        }

        /// <summary>
        /// Subviews are added in z-order from back to front: border, header, tab scroll view,
        /// separator, then the chevrons. Page wrappers added later by AddItem land above these
        /// unless AddItem reorders them.
        /// </summary>
        public CPTabbedView(string contextId, bool iconOnlyMode) : base(contextId) {
            _iconOnlyMode = iconOnlyMode;

            if (_iconOnlyMode) {
                _borderView = new CPView(contextId);
                _borderView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
                _borderView.SetBorderWidth(CurrentTheme.BorderWidth1);
                _borderView.SetBorderColor(CurrentTheme.DividerColor.Native);
                AddSubview(_borderView);
            }

            _items = new CPList();
            _actualViews = new CPList();
            _labels = new CPList();
            _buttonOrder = new CPList();

            _currentPage = 0;

            // Pages that are not selected sit at whole view widths left or right of the visible
            // page, so clipping keeps them from being drawn.
            this.ClipToBounds = true;

            _tabAdditionalPadding = NativeUIUtility.Utility().Densify(20.0);
            _buttonsForTabs = new CPList();

            _header = new CPView(contextId);
            AddSubview(_header);

            _tabAreaScrollView = new CPScrollView(contextId);
            _tabAreaScrollView.AlwaysBounceVertical = false;
            _tabAreaScrollView.AlwaysBounceHorizontal = false;
            _tabAreaScrollView.SetScrollBarVisiblitity(false, false);
            AddSubview(_tabAreaScrollView);

            _tabAreaContainer = new CPViewBase(contextId);
            _tabAreaScrollView.AddSubview(_tabAreaContainer);


            HeaderHeight = CurrentTheme.MediumHitSize;
            IconSize = CurrentTheme.IndicatorIconSize;

            _tabSpacing = 0;
            _sepLine = new CPViewBase(contextId);
            _sepLine.SetBackgroundColor(CurrentTheme.DividerColor.Native);
            AddSubview(_sepLine);

            _backgroundLine = new CPViewBase(contextId);
            _backgroundLine.SetBackgroundColor(CurrentTheme.DividerColor.Native);
            _tabAreaContainer.AddSubview(_backgroundLine);

            _selectedLine = new CPView(contextId);
            // In icon-only mode there is no underline and no separator (both heights are 0). The
            // selected line becomes a rounded, filled block that MeasureTabs sizes to the whole
            // selected tab.
            if (_iconOnlyMode) {
                _selectedLineHeight = 0;
                _sepLineHeight = 0;
                _selectedLine.SetCornerRadius(CurrentTheme.ItemCornerRadius);
                _selectedLine.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            } else {
                _selectedLineHeight = NativeUIUtility.Utility().Densify(4);
                _sepLineHeight = CurrentTheme.BorderWidth1;
                _selectedLine.SetBackgroundColor(CurrentTheme.AccentColor.Native);
            }

            _tabAreaContainer.AddSubview(_selectedLine);

            // No labels exist yet, so these calls only store the fonts and opacities for later
            // layout passes.
            SetFont(CurrentTheme.FontSizeBody, CurrentTheme.MediumFont);
            SetSelectedFont(CurrentTheme.MediumFont);
            SetOpacities(1, CurrentTheme.RestOpacity);


            // Both chevrons take their accent colors from a set built on the main background
            // color.
            CPThemeColorSet set = new CPThemeColorSet(CurrentTheme.MainBackgroundColor.Color);

            _leftButton = new CPIconButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Accent);
            _leftButton.SetIcon(UIPathIcons.Icons().GetChevronLeftIcon());
            _leftButton.SetAccentColor(set);
            // Both chevrons start hidden; EnsureScrollButtonVisibility reveals them when the tabs
            // overflow.
            _leftButton.IsHidden = true;
            _leftButton.AddClickHandler(delegate (double x, double y) {
                ScrollToLeft();
            });
            this.AddSubview(_leftButton);
            CurrentTheme.ApplyButtonAreaShadow(_leftButton);

            _rightButton = new CPIconButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Accent);
            _rightButton.SetAccentColor(set);
            _rightButton.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
            _rightButton.IsHidden = true;
            _rightButton.AddClickHandler(delegate (double x, double y) {
                ScrollToRight();
            });
            this.AddSubview(_rightButton);
            CurrentTheme.ApplyButtonAreaShadow(_rightButton);
        }

        public void SetSelectionColor(CPThemeColor color) {
            _selectedLine.SetBackgroundColor(color.Native);
        }

        public void SetSeparatorColor(CPThemeColor color) {
            _sepLine.SetBackgroundColor(color.Native);
        }

        /// <summary>
        /// The values are applied as RestOpacity during the next MeasureTabs pass, not immediately.
        /// </summary>
        public void SetOpacities(double selected, double nonSelected) {
            _selectedOpacity = selected;
            _nonSelectedOpacity = nonSelected;
        }

        public int GetCurrentPageIndex() {
            return _currentPage;
        }

        public void SetSeparatorSize(double sepHeight) {
            _sepLineHeight = (int)sepHeight;
        }

        public void SetHeaderColor(System.Windows.Media.Color color) {
            _header.SetBackgroundColor(color);
        }

        public CPView Header {
            get {
                return _header;
            }
        }

        public void AddItem(CPViewBase view, string title) {
            AddItem(view, title, false, null);
        }

        public void AddItemWithIcon(CPViewBase view, string title, PathIcon icon) {
            AddItem(view, title, false, icon);
        }

        public CPThemeColorSet TabButtonInteractionSet { get; set; }

        /// <summary>
        /// Cancels any running tab or page animation before the lists its layout closures read are
        /// changed.
        /// </summary>
        public void AddItem(CPViewBase view, string title, bool aboveShadow, PathIcon icon) {
            CancelAnimation();
            // An empty button list keeps _buttonsForTabs aligned with the other per-tab lists
            // until SetButtonsForTab fills it.
            _buttonsForTabs.Add(new CPList());
            CPIconLabelButton label = null;

            if (_iconOnlyMode) {
                label = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Minimal);
                label.SetTooltip(title);
                label.SoftIndicatorShouldBeOnRight = true;
            } else {
                label = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Minimal);
                label.SetText(title);
                label.OverrideIconSize = IconSize;
            }

            // A unique tag, rather than a position, identifies the label, so clicks still resolve
            // after earlier tabs are removed.
            label.TagData = NativeStringUtility.GenerateUID();
            _buttonOrder.Add(label.TagData);

            label.OverrideHInset = 0;
            label.CanTakeControlOfMouseCursor = false;
            // MeasureTabs disables the selected tab's label so it cannot be clicked again, and
            // enables the others.
            label.IgnoreDisabledOpacity = true;

            if (this.TabButtonInteractionSet != null) {
                label.ApplyInteractionColorSet(this.TabButtonInteractionSet);
            }

            label.AddSelfReferenceClickHandler(delegate (object o) {
                this.ItemClicked((CPIconLabelButton)o);
            });

            label.SetIcon(icon);

            UIUtility.SetAccessibilityName(label, "button_TabHeader_", title);

            // The wrapper is what MeasurePages slides sideways. The content view always fills the
            // wrapper at 0,0, and the wrapper clips it.
            CPView wrapper = new CPView(ContextId);
            wrapper.ClipToBounds = true;
            wrapper.AddSubview(view);

            _items.Add(wrapper);
            _actualViews.Add(view);
            AddSubview(wrapper);
            _labels.Add(label);

            _tabAreaContainer.AddSubview(label);
            // By default the header and tab strip are brought above the new wrapper so page
            // content does not cover them; aboveShadow brings the content view to the front
            // instead. With IgnoreShadow set, the views keep the order they were added in.
            if (IgnoreShadow == false) {
                if (aboveShadow == false) {
                    _header.BringToFront();
                    _tabAreaScrollView.BringToFront();
                } else {
                    view.BringToFront();
                }
            }

            // The first tab becomes the current page without going through NavigateToItem, so the
            // callback is raised here with index 0.
            if (_items.Count == 1 && _tabNavigated != null) {
                _tabNavigated(0);
            }
        }

        /// <summary>
        /// Replaces the button list of an existing tab, so the index must already have been created
        /// by AddItem. The buttons are added to this view rather than to the scrolling strip, so
        /// they do not scroll with the tabs.
        /// </summary>
        public void SetButtonsForTab(int index, CPList buttons) {
            _buttonsForTabs[index] = buttons;

            for (int i = 0; i < buttons.Count; i++) {
                CPTabButton tabButton = (CPTabButton)buttons[i];
                this.AddSubview(tabButton.Button);
            }
        }

        public void SetButtons(CPList buttons) {
            _alwaysVisibleButtons = buttons;

            for (int i = 0; i < buttons.Count; i++) {
                CPTabButton tabButton = (CPTabButton)buttons[i];
                this.AddSubview(tabButton.Button);
            }
        }

        /// <summary>
        /// Added to the scrolling container, so the button scrolls along with the tabs.
        /// </summary>
        public void AddButtonAfterTabs(CPIconButton button) {
            if (_postTabsButtons == null) {
                _postTabsButtons = new CPList();
            }
            _postTabsButtons.Add(button);
            _tabAreaContainer.AddSubview(button);
        }

        public override void FocusManagerRegistered(string sectionId) {
            base.FocusManagerRegistered(sectionId);
            this.AdjustFocusElements();
        }

        public CPViewBase ActualViewAtIndex(int index) {
            return (CPViewBase)_actualViews[index];
        }

        /// <summary>
        /// Turns off focus for every page except the current one, so keyboard focus cannot reach
        /// pages that are off-screen.
        /// </summary>
        private void AdjustFocusElements() {
            for (int i = 0, length = _items.Count; i < length; i++) {
                if (i != _currentPage) {
                    this.ActualViewAtIndex(i).ToggleFocusElements(false);
                }
            }
        }
        /// <summary>
        /// Enabling focus on the base also reaches the hidden pages, so AdjustFocusElements
        /// switches them off again.
        /// </summary>
        public override void ToggleFocusElements(bool isFocusable) {
            base.ToggleFocusElements(isFocusable);
            if (isFocusable) {
                this.AdjustFocusElements();
            }
        }

        /// <summary>
        /// Removes the tab from every parallel list at the same index, and removes its wrapper,
        /// label and per-tab buttons from their views. Removing the current tab resets the
        /// selection to 0; removing an earlier tab shifts it down (current 2, remove 1, and current
        /// becomes 1). Nothing is laid out again and no callback is raised.
        /// </summary>
        public void RemoveItemAtIndex(int index) {
            CancelAnimation();
            CPViewBase wrapper = (CPViewBase)_items[index];

            CPIconLabelButton label = (CPIconLabelButton)_labels[index];
            // Removed by value; each tag is unique, so exactly this tab's entry goes.
            _buttonOrder.Remove(label.TagData);

            _items.RemoveAt(index);
            CPViewBase view = (CPViewBase)_actualViews[index];
            wrapper.RemoveSubview(view);

            _actualViews.RemoveAt(index);
            _labels.RemoveAt(index);
            this.RemoveSubview(wrapper);
            _tabAreaContainer.RemoveSubview(label);

            CPList tabButtons = (CPList)_buttonsForTabs[index];
            for (int i = 0; i < tabButtons.Count; i++) {
                this.RemoveSubview(((CPTabButton)tabButtons[i]).Button);
            }
            _buttonsForTabs.RemoveAt(index);

            if (_currentPage == index) {
                _currentPage = 0;
            } else if (_currentPage > index) {
                _currentPage--;
            }
        }

        /// <summary>
        /// Removes from the end so the indices still to be removed stay valid.
        /// </summary>
        public void ClearTabs() {
            for (int i = _items.Count - 1; i >= 0; i--) {
                RemoveItemAtIndex(i);
            }
            _currentPage = 0;
        }

        public CPViewBase GetViewAtIndex(int index) {
            return ActualViewAtIndex(index);
        }

        /// <summary>
        /// Clicking the tab that is already selected does nothing.
        /// </summary>
        private void ItemClicked(CPIconLabelButton button) {
            int indexOf = _buttonOrder.IndexOf(button.TagData);
            if (indexOf != _currentPage) {
                NavigateToItem (indexOf, true);
            }
        }

        public void SetSelectedFont(System.Windows.Media.FontFamily font) {
            _selectedFont = font;
            ApplyFonts();
        }

        public void SetFont(float fontSize, System.Windows.Media.FontFamily font) {
            _fontSize = fontSize;
            _font = font;
            ApplyFonts();
        }

        /// <summary>
        /// Does nothing until a regular font is set. The current tab gets _selectedFont, the other
        /// tabs get _font, and every tab uses _fontSize.
        /// </summary>
        private void ApplyFonts() {
            if (_font != null) {
                for (int i = 0, length = _items.Count; i < length; i++) {
                    CPIconLabelButton label = (CPIconLabelButton)_labels[i];

                    if (i == _currentPage) {
                        label.SetFont(_selectedFont);
                    } else {
                        label.SetFont(_font);
                    }

                    label.SetOverrideFontSize(_fontSize);
                }
            }
        }

        /// <summary>
        /// Focus is switched off on the old page and on for the new page before layout. Each of
        /// these steps is skipped when its index is out of range.
        /// </summary>
        public void NavigateToItem(int index, bool animated) {
            if (index == _currentPage) {
                animated = false;
            }

            if (_currentPage >= 0 && _items.Count > _currentPage) {
                this.ActualViewAtIndex(_currentPage).ToggleFocusElements(false);
            }

            if (index >= 0 && _items.Count > index) {
                this.ActualViewAtIndex(index).ToggleFocusElements(true);
            }

            // Lays out at the old page first so the animation starts from settled positions. It
            // then switches the page and fonts and measures the tabs without moving the selection
            // line. Inside the animation, the line moves in the container's own animation and the
            // pages slide through MeasurePages.
            if (animated) {
                MeasureBoth(_currentPage);
                _currentPage = index;
                ApplyFonts();
                MeasureTabs(_currentPage, true);
                Animate(CurrentTheme.AnimationDuration, delegate {
                    _tabAreaContainer.Animate(CurrentTheme.AnimationDuration, delegate {
                        MeasureTabs(_currentPage, false);
                    }, null);
                    MeasurePages(_currentPage);
                }, null);
            } else {
                _currentPage = index;
                ApplyFonts();
                MeasureBoth(index);
            }
            // Raised after every call, including one where the index did not change.
            if (_tabNavigated != null) {
                _tabNavigated(index);
            }
        }

        private void CancelAnimation() {
            StopAnimation(false);
            _tabAreaContainer.StopAnimation(false);
        }

        private void MeasureBoth(int index) {
            MeasureTabs(index, false);
            MeasurePages(index);
        }

        /// <summary>
        /// The icon-only border spans the header height and the width minus TabHeaderIndent on each
        /// side.
        /// </summary>
        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);
            if (_borderView != null) {
                double inset = this.TabHeaderIndent;
                this.MeasureView(_borderView, inset, 0, w - inset * 2, this.HeaderHeight, 1.0);
            }
            MeasureBoth(_currentPage);
            this.EnsureScrollButtonLocation(w, h);
        }

        /// <summary>
        /// Both chevrons are square, sized to the left button's height and vertically centered on
        /// the tab strip. A visible chevron sits pad beyond the edge, and a hidden one is moved
        /// fully outside the bounds. For example, with a height of 32 and pad 15, the left chevron
        /// is at -15 when visible and at -32 when hidden; the right one is at w-17 when visible and
        /// at w when hidden.
        /// </summary>
        private void EnsureScrollButtonLocation(double w, double h) {
            _leftButton.CalculateSizeToFit();
            double buttonHeight = _leftButton.GetCalculatedHeight();
            double pad = CurrentTheme.Padding15;
            double vertCenter = _tabAreaScrollView.CurrentHeight / 2 - buttonHeight / 2;
            double cx = -pad;
            if (_leftButton.IsHidden == true) {
                cx = -buttonHeight;
            }
            this.MeasureView(_leftButton, cx, vertCenter, buttonHeight, buttonHeight, 1);

            cx = w - buttonHeight + pad;
            if (_rightButton.IsHidden == true) {
                cx = w;
            }
            this.MeasureView(_rightButton, cx, vertCenter, buttonHeight, buttonHeight, 1);
        }

        /// <summary>
        /// Scrolls back by one view width, clamped at 0. An offset of 500 with a width of 300 gives
        /// 200, and an offset of 100 gives 0.
        /// </summary>
        private void ScrollToLeft() {
            double offset = _tabAreaScrollView.GetContentOffsetX();
            double cx = offset - this.CurrentWidth;
            if (cx < 0) {
                cx = 0;
            }
            _tabAreaScrollView.AnimateScrollTo(cx, 0);

            // Chevron visibility is updated from the target offset right away, not after the
            // scroll animation ends.
            this.EnsureScrollButtonVisibility(cx);
        }

        /// <summary>
        /// Scrolls forward by one view width, clamped to the last valid offset. With a content
        /// width of 1000, a width of 300 and an offset of 500, the target 800 is clamped to 700.
        /// </summary>
        private void ScrollToRight() {
            double contentWidth = _tabAreaScrollView.GetContentWidth();
            double offset = _tabAreaScrollView.GetContentOffsetX();
            double cx = offset + this.CurrentWidth;
            double maxWidth = contentWidth - this.CurrentWidth;
            if (cx > maxWidth) {
                cx = maxWidth;
            }
            _tabAreaScrollView.AnimateScrollTo(cx, 0);

            this.EnsureScrollButtonVisibility(cx);
        }

        protected override bool HandlesUIInteraction() {
            return true;
        }

        /// <summary>
        /// The chevrons appear only while the mouse is over the view; HandleMouseLeave hides both
        /// again.
        /// </summary>
        protected override void HandleMouseEnter(double x, double y) {
            base.HandleMouseEnter(x, y);
            this.EnsureScrollButtonVisibility(_tabAreaScrollView.GetContentOffsetX());
        }

        /// <summary>
        /// This only applies when the content is wider than this view's width; otherwise both
        /// chevrons are hidden. The left chevron shows when the offset is past 0. The right one
        /// shows while the offset is below the floored maximum offset, so a fractional maximum
        /// still counts as reached. The chevrons are moved only when one of them changed
        /// visibility, because their hidden and visible positions differ.
        /// </summary>
        private void EnsureScrollButtonVisibility(double cx) {
            double contentWidth = _tabAreaScrollView.GetContentWidth();
            double width = this.CurrentWidth;
            if (contentWidth > width) {
                bool leftButtonHidden = _leftButton.IsHidden;
                if (cx > 0) {
                    _leftButton.IsHidden = false;
                    _leftButton.BringToFront();
                } else {
                    _leftButton.IsHidden = true;
                }
                double maxWidth = contentWidth - this.CurrentWidth;
                bool rightButtonHidden = _rightButton.IsHidden;
                if (cx < System.Math.Floor(maxWidth)) {
                    _rightButton.IsHidden = false;
                    _rightButton.BringToFront();
                } else {
                    _rightButton.IsHidden = true;
                }
                if (leftButtonHidden != _leftButton.IsHidden || rightButtonHidden != _rightButton.IsHidden) {
                    EnsureScrollButtonLocation(CurrentWidth, CurrentHeight);
                }
            } else {
                _leftButton.IsHidden = true;
                _rightButton.IsHidden = true;
            }
        }

        protected override void HandleMouseLeave(double x, double y) {
            base.HandleMouseLeave(x, y);
            _leftButton.IsHidden = true;
            _rightButton.IsHidden = true;
        }

        public double TabHeaderIndent {
            get;
            set;
        }

        public bool AutoHideHeaderIfOneTab {
            get;
            set;
        }

        public void SetTabAdditionalPadding(double padding) {
            _tabAdditionalPadding = padding;
        }

        public void SetTabSpacing(double spacing) {
            _tabSpacing = spacing;
        }

        public void SetBackgroundLineVisiblity(bool visible) {
            _backgroundLine.IsHidden = !visible;
        }

        /// <summary>
        /// Takes effect on the next MeasureTabs pass, which then places the line and background
        /// line at the top (y 0) instead of the bottom.
        /// </summary>
        public void ShowSelectedTabLineAbove(bool above) {
            _showSelectedTabLineAbove = above;
        }

        /// <summary>
        /// Runs a full tab layout to refresh the value before returning it.
        /// </summary>
        public double GetCurrentTabHeight() {
            MeasureTabs(_currentPage, false);
            return _currentTabHeight;
        }

        public bool IgnoreSmallScreenFillHeader { get; set; }

        /// <summary>
        /// Returns the width of each tab, keyed by the tab index as a string. In text mode, each
        /// tab is its label's fitted width plus the extra padding on both sides. On a small area
        /// the unused width is shared out equally, unless IgnoreSmallScreenFillHeader is set. For
        /// example, with w 300, three tabs of 60 and no spacing, the total is 180, so each tab
        /// grows by 40 to 100.
        /// </summary>
        private CPDictionary MeasureTabWidths(double w) {
            CPDictionary d = new CPDictionary();
            int count = _items.Count;
            // In icon-only mode the width is split equally, and the last tab takes any rounding
            // shortfall so the tabs fill w exactly.
            if (_iconOnlyMode) {
                double localWidth = w / count;
                double temp = 0;
                for (int i = 0; i < count; i++) {
                    temp += localWidth;
                    if (i == count - 1 && temp < w) {
                        localWidth += w - temp;
                    }
                    d[i.ToString()] = localWidth;
                }
            } else {
                double total = 0;
                for (int i = 0; i < count; i++) {
                    CPIconLabelButton label = (CPIconLabelButton)_labels[i];
                    double localWidth = label.GetCalculatedWidth() + _tabAdditionalPadding * 2;
                    d[i.ToString()] = localWidth;
                    total += localWidth + _tabSpacing;
                }

                // Removes the spacing added after the last tab, since n tabs have only n-1 gaps.
                if (count > 0) {
                    total -= _tabSpacing;
                }

                if (CurrentTheme.IsSmallArea(w) && IgnoreSmallScreenFillHeader == false) {
                    if (total < w) {
                        double dif = (w - total) / count;
                        for (int i = 0; i < count; i++) {
                            double curValue = (double)d[i.ToString()];
                            d[i.ToString()] = curValue + dif;
                        }
                    }
                }
            }
            return d;
        }

        /// <summary>
        /// Fits every label, places the tabs left to right in the scrolling container and marks the
        /// selected one. It then adds the post-tab buttons, sizes the strip, header and background
        /// line, and places the action buttons. Those buttons go beside the tabs or on a second
        /// row, which decides _currentTabHeight. When isPreAnimationMeasure is true, the selection
        /// line is not moved.
        /// </summary>
        private void MeasureTabs(int page, bool isPreAnimationMeasure) {
            int length = _items.Count;
            if (length > 0) {
                ApplyFonts();
                double w = this.CurrentWidth;
                //do tabs
                for (int i = 0; i < length; i++) {
                    CPIconLabelButton label = (CPIconLabelButton)_labels[i];
                    label.CalculateSizeToFit();
                }

                double x = 0;
                double y = 0;

                double height = this.HeaderHeight;
                _currentTabHeight = height;
                double buttonSpacing = CurrentTheme.ToolbarButtonSpacing;

                double alwaysButtonsWidth = 0;
                double buttonsWidth = 0;
                double togetherWidth = w - this.TabHeaderIndent * 2.0;

                // The underline sits at the bottom of the header, or at y 0 when it is shown
                // above.
                double adjustedHeightForShadow = height - _selectedLineHeight;

                if (_showSelectedTabLineAbove == true) {
                    adjustedHeightForShadow = y;
                }

                CPDictionary widths = MeasureTabWidths(togetherWidth);

                for (int i = 0; i < length; i++) {
                    CPIconLabelButton label = (CPIconLabelButton)_labels[i];
                    double localWidth = (double)widths[i.ToString()];
                    _tabAreaContainer.MeasureView(label, x, y, localWidth, height);
                    // For the selected tab, buttonsWidth adds up every visible action button.
                    // alwaysButtonsWidth counts only the right-aligned ones: all of them on a
                    // normal area, and only those with PreferLayoutRight on a small area.
                    if (i == page) {
                        label.RestOpacity = this._selectedOpacity;
                        label.Disable();
                        if (isPreAnimationMeasure == false) {
                            if (_iconOnlyMode) {
                                // The icon-only highlight is inset by the border width at the top
                                // and bottom so it stays inside the border.
                                double borderWidth = _borderView.GetBorderWidth();
                                _tabAreaContainer.MeasureView(_selectedLine, x, borderWidth, localWidth, height - borderWidth * 2);
                            } else {
                                _tabAreaContainer.MeasureView(_selectedLine, x, adjustedHeightForShadow, localWidth, _selectedLineHeight);
                            }
                        }
                        CPList buttonList = new CPList();
                        if (_alwaysVisibleButtons != null) {
                            ArrayUtility.AddToCPReadOnlyList(buttonList, _alwaysVisibleButtons);
                        }
                        ArrayUtility.AddToCPReadOnlyList(buttonList, (CPList)_buttonsForTabs[i]);

                        for (int j = 0; j < buttonList.Count; j++) {
                            CPTabButton tabButton = (CPTabButton)buttonList[j];

                            if (tabButton.IsHidden == false) {
                                tabButton.Button.IsHidden = false;
                                tabButton.Button.CalculateSizeToFit();
                                buttonsWidth += tabButton.Button.GetCalculatedWidth() + buttonSpacing;
                                if (!CurrentTheme.IsSmallArea(w) || tabButton.PreferLayoutRight == true) {
                                    alwaysButtonsWidth += (tabButton.Button.GetCalculatedWidth() + buttonSpacing);
                                }
                            } else {
                                tabButton.Button.IsHidden = true;
                            }
                        }
                    } else {
                        label.RestOpacity = _nonSelectedOpacity;
                        label.Enable();
                        // Buttons of tabs that are not selected are always hidden.
                        CPList buttons = (CPList)_buttonsForTabs[i];
                        for (int j = 0; j < buttons.Count; j++) {
                            CPTabButton tabButton = (CPTabButton)buttons[j];
                            tabButton.Button.IsHidden = true;
                        }
                    }

                    x += localWidth + _tabSpacing;
                }

                // x now holds the right edge of the last tab.
                if (length > 0) {
                    x -= _tabSpacing;
                }

                // Visible post-tab buttons follow the tabs with a Padding5 gap each, vertically
                // centered in the header, and they extend x.
                if (_postTabsButtons != null) {
                    for (int i = 0; i < _postTabsButtons.Count; i++) {
                        CPIconButton button = (CPIconButton)_postTabsButtons[i];
                        if (!button.IsHidden) {
                            x += CurrentTheme.Padding5;

                            button.CalculateSizeToFit();
                            double localWidth = button.GetCalculatedWidth();
                            double localHeight = button.GetCalculatedHeight();
                            _tabAreaContainer.MeasureView(button, x, (height / 2.0) - localHeight / 2, localWidth, localHeight);

                            x += localWidth;
                        }
                    }
                }

                // The scroll content is at least as wide as the strip, so it only scrolls when the
                // tabs and post-tab buttons are wider than the strip.
                this.MeasureView(_tabAreaScrollView, this.TabHeaderIndent, 0, togetherWidth, height, 1);
                _tabAreaContainer.MeasureView(_backgroundLine, 0, adjustedHeightForShadow, x, _selectedLineHeight);
                _tabAreaScrollView.SetContentSize(System.Math.Max(togetherWidth, x), height);

                this.MeasureView(_header, this.TabHeaderIndent, 0, togetherWidth, height, 1);

                // If the visible action buttons do not fit in the width left beside the tabs, they
                // move to a second row one header height lower, and the tab area grows by that
                // height. For example, a strip of 400 with tabs ending at 300 leaves 100, so
                // buttons totalling 150 wrap. This does not happen when a single tab auto-hides
                // its header.
                double headerRemainingWidth = togetherWidth - x;
                double startLocation = 0;

                if (buttonsWidth > 0 && headerRemainingWidth < buttonsWidth) {
                    if (length > 1 || AutoHideHeaderIfOneTab == false) {
                        startLocation = startLocation + height;
                        _currentTabHeight = _currentTabHeight + height;
                    }
                } else if (buttonsWidth == 0 && length == 1 && AutoHideHeaderIfOneTab == true) {
                    _currentTabHeight = 0;
                }

                // Right-aligned buttons start at the strip width minus their total width, and
                // left-aligned ones start at buttonSpacing. Each width includes its trailing
                // spacing. For example, two 40-wide buttons with spacing 8 total 96 in a 400
                // strip, so they are placed at 304 and 352.
                double cumulative = togetherWidth - alwaysButtonsWidth;
                double leftSideCumulative = buttonSpacing;
                CPList fullButtons = new CPList();
                if (_alwaysVisibleButtons != null) {
                    ArrayUtility.AddToCPReadOnlyList(fullButtons, _alwaysVisibleButtons);
                }
                ArrayUtility.AddToCPReadOnlyList(fullButtons, (CPList)_buttonsForTabs[page]);

                for (int i = 0; i < fullButtons.Count; i++) {
                    CPTabButton tabButton = (CPTabButton)fullButtons[i];

                    // These sizes were computed by CalculateSizeToFit earlier in this pass.
                    double w1 = tabButton.Button.GetCalculatedWidth();
                    double h1 = tabButton.Button.GetCalculatedHeight();
                    if (tabButton.IsHidden == false) {
                        if (!CurrentTheme.IsSmallArea(w)
                            || tabButton.PreferLayoutRight == true) {
                            this.MeasureView(tabButton.Button, cumulative, startLocation + height / 2.0 - h1 / 2.0, w1, h1);
                            cumulative += w1 + buttonSpacing;
                        } else {
                            this.MeasureView(tabButton.Button, leftSideCumulative, startLocation + height / 2.0 - h1 / 2.0, w1, h1);
                            leftSideCumulative += w1 + buttonSpacing;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Places every page wrapper at (i - page) times the view width, so only the selected page
        /// is at 0. With a width of 300 and page 2, the pages sit at -600, -300, 0 and 300, and
        /// animating this call slides them.
        /// </summary>
        private void MeasurePages(int page) {
            int pagesCount = _items.Count;
            if (pagesCount > 0) {
                double viewWidth = this.CurrentWidth;
                double viewHeight = this.CurrentHeight;
                double h = _currentTabHeight;
                double top = h;

                // A single tab with auto-hide hides the whole header and lets the page fill the
                // view.
                if (pagesCount == 1 && this.AutoHideHeaderIfOneTab == true) {
                    top = 0;
                    _tabAreaScrollView.IsHidden = true;
                    _sepLine.IsHidden = true;
                    _header.IsHidden = true;
                } else {
                    _tabAreaScrollView.IsHidden = false;
                    _sepLine.IsHidden = false;
                    _header.IsHidden = false;
                }

                double height = viewHeight - top;
                double pageWidth = viewWidth;

                // The separator is drawn over the bottom of the tab area (header 48 and separator
                // 1 give y 47). The pages still start at the full tab height, and the separator is
                // positioned even while hidden.
                this.MeasureView(_sepLine, this.TabHeaderIndent, h -= _sepLineHeight, viewWidth - this.TabHeaderIndent * 2, _sepLineHeight);

                for (int i = 0; i < pagesCount; i++) {
                    double xForPage = (i - page) * pageWidth;
                    CPViewBase wrap = (CPViewBase)_items[i];
                    this.MeasureView(wrap, xForPage, top, pageWidth, height);
                    this.MeasureView(ActualViewAtIndex(i), 0, 0, pageWidth, height, 1);
                }
            }
        }

        public int TabCount {
            get {
                return _labels.Count;
            }
        }

        /// <summary>
        /// Replaces any earlier handler.
        /// </summary>
        public void AddTabNavigatedHandler(IntBlock tabNavigated) {
            _tabNavigated = tabNavigated;
        }

        /// <summary>
        /// Returns null for any index out of range.
        /// </summary>
        public CPIconLabelButton GetTabHeaderViewForIndex(int index) {
            if (index >= 0 && index < _labels.Count) {
                return (CPIconLabelButton)_labels[index];
            } else {
                return null;
            }
        }

        /// <summary>
        /// Compares by reference against each content view. If none matches, index -1 makes the
        /// lookup return null.
        /// </summary>
        public CPIconLabelButton GetTabHeaderViewForContentView(CPViewBase contentView) {
            int index = -1;
            for (int i = 0; i < this._items.Count; i++) {
                if ((Object)ActualViewAtIndex(i) == (Object)contentView) {
                    index = i;
                    break;
                }
            }
            return GetTabHeaderViewForIndex(index);
        }
    }

    /// <summary>
    /// Holds an action button and its layout flags. IsHidden starts false, and MeasureTabs reads it
    /// on each pass to show or hide the button. PreferLayoutRight keeps the button on the right
    /// side on small areas.
    /// </summary>
    public class CPTabButton {
        public CPIconButton Button;
        public bool PreferLayoutRight;
        public bool IsHidden;

        public CPTabButton(CPIconButton tabButton, bool buttonPreferLayoutRight) {
            Button = tabButton;
            PreferLayoutRight = buttonPreferLayoutRight;
        }
    }

}
