/*
 * Lays out a widget header as a left-to-right row: an optional dashboard crumb, a breadcrumb
 * button for each label part, the widget title, and then an edit icon or info icon. SetLabelParts,
 * SetDashboardTitle, ApplyTheme and IsMaximized update state and call RefreshLayout, which re-runs
 * SizeChanged to place every view. The visible title is always _mainTitle drawn over the last
 * crumb's frame, with that crumb hidden. When the row is too wide, leading crumbs collapse into an
 * ellipsis popup or, in small areas, a two-line layout. Crumb clicks trim the trail with an
 * animation and report how many levels were removed to Delegate or BreadcrumbClickedBlock.
 */
using System;
using System.Windows;
using Infragistics.Controls.Interactions;

namespace Infragistics
{
    public class WidgetHeaderTitle : CPInteractionView
    {
        /// <summary>
        /// Set only by ApplyTheme and dereferenced by SizeChanged and the styling helpers, so
        /// ApplyTheme must run before the view is laid out at a non-zero size.
        /// </summary>
        DashboardTheme _theme;
        /// <summary>
        /// Label strings, matched by index to the buttons in _breadCrumbs; index 0 is the part that
        /// EditTitle edits.
        /// </summary>
        CPList _breadcrumbValues;
        CPList _breadCrumbs;
        /// <summary>
        /// Crumbs already taken out of _breadCrumbs by a click but still attached as subviews, so
        /// they can slide out; they are detached in RemoveBreadCrumbAnimiationComplete.
        /// </summary>
        CPList _breadCrumbsToRemove;
        /// <summary>
        /// Boxed ints naming what the ellipsis popup lists: crumb indexes, plus -1 for the
        /// dashboard title.
        /// </summary>
        CPList _breadCrumbsHidden;
        string _dashboardTitle;
        /// <summary>
        /// Kept outside _breadCrumbs, so the index-based crumb logic never sees it; it is laid out
        /// only while maximized.
        /// </summary>
        CPIconLabelButton _dashboardBC;
        CPIconLabelButton _ellipsisBC;
        CPIconLabelButton _editTitleIcon;
        CPIconLabelButton _mainTitle;
        string _widgetDescription;
        CPIconButton _infoIconButton;
        /// <summary>
        /// The maximized state switches fonts to _largeFontSize, shows the dashboard crumb and
        /// changes what a header click does.
        /// </summary>
        bool _isMaximized;

        public bool IsBreadcrumbInteractable = true;

        [Weak]
        public WidgetHeaderDelegate Delegate;
        [Weak]
        public WidgetViewFeaturesDelegate FeaturesDelegate;
        public ExecutionBlock DashboardTitleClickedBlock;
        public IntBlock BreadcrumbClickedBlock;

        public bool IsInEditor;
        public bool IsInEditMode;

        /// <summary>
        /// Set while a click-driven removal animation runs; SetLabelParts skips starting its own
        /// animated refresh while it is true.
        /// </summary>
        bool _isAnimiating;
        /// <summary>
        /// Recomputed on every SizeChanged; BreadCrumbClicked reads it to choose between a plain
        /// animated relayout and the slide-out animation.
        /// </summary>
        bool _isInCondencedView;
        float _largeFontSize;
        float _regularFontSize;

        private string _sizingGuide;

        public WidgetHeaderTitle(string contextId, string sizingGuide) : base(contextId)
        {
            _sizingGuide = sizingGuide;
            // H3 is used for the title when maximized and H4 otherwise.
            _largeFontSize = (float)CurrentTheme.FontSizeH3;
            _regularFontSize = (float)CurrentTheme.FontSizeH4;

            _breadCrumbs = new CPList();
            _breadCrumbsToRemove = new CPList();
            _breadcrumbValues = new CPList();
            _breadCrumbsHidden = new CPList();
            // The ellipsis starts disabled and hidden; SizeChanged shows it only when crumbs
            // overflow the width.
            _ellipsisBC = new CPIconLabelButton(ContextId, sizingGuide, CPIconButtonStyle.CleanButton, true);
            _ellipsisBC.SetText("...");
            _ellipsisBC.SetDropDownIcon(UIPathIcons.Icons().GetRightArrowIcon());
            _ellipsisBC.SetFont(CurrentTheme.BoldFont);
            _ellipsisBC.SetOverrideFontSize(_regularFontSize);
            _ellipsisBC.AddClickHandler((x, y) => EllipsisBreadCrumbClicked());
            _ellipsisBC.Disable();
            _ellipsisBC.IsHidden = true;
            AddSubview(_ellipsisBC);

            _editTitleIcon = new CPIconLabelButton(ContextId, sizingGuide, CPIconButtonStyle.Default);
            _editTitleIcon.SetIcon(EMIcons.Icons().GetEditIcon());
            _editTitleIcon.IsHidden = true;
            _editTitleIcon.AddClickHandler((x, y) => EditTitle());
            UIUtility.SetAccessibilityName(_editTitleIcon, "button_WidgetHeader_EditTitle");
            AddSubview(_editTitleIcon);

            // A non-highlighting, arrow-cursor label; RefreshLayout turns it into a hand-cursor
            // editor trigger when the title is editable.
            _mainTitle = new CPIconLabelButton(ContextId, SizingGuide, CPIconButtonStyle.CleanButton);
            _mainTitle.SupportsInteractionOpacity = false;
            _mainTitle.DisableBackgroundHighlights = true;
            _mainTitle.RestOpacity = 1;
            _mainTitle.SetCursor(CPCursors.Arrow);
            _mainTitle.ClipToBounds = true;
            AddSubview(_mainTitle);

            // Passing false keeps the dashboard crumb out of _breadCrumbs, so it gets its own
            // click handler here instead of an indexed one.
            _dashboardBC = CreateBreadCrumb("", false);
            _dashboardBC.AddClickHandler((x, y) => DashboardTitleClicked());
            _dashboardBC.IsHidden = true;

            _infoIconButton = new CPIconButton(contextId, SizingGuide, CPIconButtonStyle.CleanButton);
            _infoIconButton.SetIcon(EMIcons.Icons().GetInformationIcon());
            _infoIconButton.OverrideIconSize = CurrentTheme.BadgeSize;
            AddSubview(_infoIconButton);
        }

        private string SizingGuide
        {
            get { return _sizingGuide; }
        }

        public bool IsMaximized
        {
            get
            {
                return _isMaximized;
            }
            // Every change triggers a relayout because font size, the dashboard crumb and the
            // click behaviour all depend on this flag.
            set
            {
                _isMaximized = value;
                RefreshLayout();
            }
        }

        public bool SkipSmallAreaCheck { get; set; }

        /// <summary>
        /// Does nothing until at least one label value exists. The popup edits value 0 and is
        /// anchored to the most sensible visible view.
        /// </summary>
        public void EditTitle()
        {
            if (_breadcrumbValues.Count > 0)
            {
                string title = (string)_breadcrumbValues[0];
                CPViewBase targetView = _mainTitle;
                // With a single crumb the title shows through _mainTitle; with several, the first
                // crumb is the anchor unless layout hid it, in which case the edit icon or the
                // whole header is used.
                if (_breadCrumbs.Count > 1)
                {
                    targetView = (CPViewBase)_breadCrumbs[0];
                    if (targetView.IsHidden)
                    {
                        if (_editTitleIcon.IsHidden)
                        {
                            targetView = this;
                        }
                        else
                        {
                            targetView = _editTitleIcon;
                        }
                    }
                }

                // The editor's callback goes to WidgetTitleUpdated, which writes both the new
                // title and the new description back.
                RVNameDescriptionView editor = new RVNameDescriptionView(ContextId, title, _widgetDescription, (newTitle, newDescription) => WidgetTitleUpdated(newTitle, newDescription), null, "widgetName", "widgetDescription");
                CPPopupManager.ShowContentPopup(targetView, null, editor, editor.GetCalculatedWidth(), editor.GetCalculatedHeight(), CPPopupPosition.Bottom);
            }
        }

        public void SetInfoIconData(bool visible, string descriptionText)
        {
            // The tooltip is set only when showing; hiding leaves the old tooltip on the hidden
            // button. No relayout happens here, so placement updates on the next SizeChanged.
            _infoIconButton.IsHidden = !visible;
            if (visible)
            {
                _infoIconButton.SetTooltip(descriptionText);
            }
        }

        private void WidgetTitleUpdated(string newTitle, string newDescription)
        {
            // The delegate is told first; the local value, first crumb text and accessibility name
            // are then updated, and RefreshLayout re-measures with the new text.
            if (Delegate != null)
            {
                Delegate.WidgetTitleChanged(newTitle, newDescription);
            }
            // Because _breadcrumbValues is the caller's list, this assignment also changes the
            // list the caller passed to SetLabelParts.
            _breadcrumbValues[0] = newTitle;
            _widgetDescription = newDescription;
            CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbs[0];
            bc.SetText(newTitle);
            UIUtility.SetAccessibilityName(bc, "title_WidgetHeaderTitle_", newTitle);
            RefreshLayout();
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            // Header clicks act only while editing: a maximized header navigates back to the
            // dashboard, otherwise the title editor opens.
            if (IsInEditMode || IsInEditor)
            {
                if (IsMaximized)
                {
                    DashboardTitleClicked();
                }
                else
                {
                    EditTitle();
                }
            }
        }

        /// <summary>
        /// Detaches every crumb view and empties the value, crumb and pending-removal lists, so the
        /// next SetLabelParts rebuilds from scratch.
        /// </summary>
        private void ResetValues()
        {
            for (int i = 0; i < _breadCrumbs.Count; i++)
            {
                CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbs[i];
                RemoveSubview(bc);
            }
            _breadCrumbsToRemove.Clear();
            _breadcrumbValues.Clear();
            _breadCrumbs.Clear();
        }

        // Resolves how many breadcrumbs need to be created depending on how many parts are created 
        // and whether breadcrumb feature is enabled.
        private int ResolveLabelPartCount(CPList labelParts)
        {
            // Null or empty input creates no crumbs. With a features delegate that hides
            // breadcrumbs, only the first part is built, so three parts give one crumb while all
            // three stay in _breadcrumbValues.
            if (labelParts == null || labelParts.Count == 0)
            {
                return 0;
            }

            if (FeaturesDelegate != null)
            {
                if (FeaturesDelegate.ShowBreadcrumb)
                {
                    return labelParts.Count;
                }

                return 1;
            }

            return labelParts.Count;
        }

        // labelParts: breadcrumb labels to build. Last one will be the primary title
        // reset: resets labels que
        public void SetLabelParts(CPList labelParts, bool reset)
        {
            // Decides whether the new parts differ from the current ones. Equal counts with equal
            // strings mean no change; any count difference counts as a change.
            bool changed = true;
            if (_breadcrumbValues != null && labelParts != null && _breadcrumbValues.Count == labelParts.Count)
            {
                changed = false;
                for (int i = 0; i < _breadcrumbValues.Count; i++)
                {
                    if ((string)_breadcrumbValues[i] != (string)labelParts[i])
                    {
                        changed = true;
                        break;
                    }
                }
            }

            // Animation is only for updates to an existing, changed trail without a reset; a first
            // fill or a reset lays out directly.
            bool animate = (_breadcrumbValues.Count > 0 && !reset && changed);
            if (reset)
            {
                animate = false;
                ResetValues();
            }

            int number = ResolveLabelPartCount(labelParts);
            for (int i = 0; i < number; i++)
            {
                string labelText = (string)labelParts[i];
                // A crumb is created only where the value at this index is new or different.
                // CreateBreadCrumb always appends it to the end of _breadCrumbs.
                if (_breadcrumbValues.Count <= i || !_breadcrumbValues[i].Equals(labelText))
                {
                    CPIconLabelButton bc = CreateBreadCrumb(labelText, true);

                    // Animation for a new Breadcrumb being added
                    if (animate && _breadCrumbs.Count > 1)
                    {
                        // The 2nd last breadcrumb needs to be styled/resized to fit inside CPIconLabelButton
                        float fontSize = IsMaximized ? _largeFontSize : _regularFontSize;
                        // The former title, now the second-last crumb, is restyled as a normal
                        // arrow crumb and sized to its natural width before the animation.
                        CPIconLabelButton secondLastBC = (CPIconLabelButton)_breadCrumbs[_breadCrumbs.Count - 2];
                        secondLastBC.BringToFront();

                        StyleBreadCrumb(secondLastBC, fontSize);
                        secondLastBC.CalculateSizeToFit();
                        MeasureView(secondLastBC, secondLastBC.CurrentX, secondLastBC.CurrentY, secondLastBC.GetCalculatedWidth(), secondLastBC.CurrentHeight);

                        // Measure new breadcrumb during animation
                        StyleLastBreadCrumb(bc, fontSize);
                        bc.CalculateSizeToFit();
                        // Aligns right edges: a second-last crumb at x 100 with width 80 and a new
                        // crumb of width 50 gives x = 100 + (80 - 50) = 130, so both end at 180.
                        double x = secondLastBC.CurrentX + (secondLastBC.CurrentWidth - bc.GetCalculatedWidth());
                        MeasureView(bc, x, secondLastBC.CurrentY, bc.GetCalculatedWidth(), secondLastBC.CurrentHeight, 0);
                    }
                }
            }

            // From here on, this list is the caller's own CPList instance (or an empty list for null) rather than a copy.
            // Later title edits and crumb clicks modify it.
            _breadcrumbValues = labelParts != null ? labelParts : new CPList();

            // Remove old breadcrumbs views
            if (_breadcrumbValues.Count < _breadCrumbs.Count)
            {
                // Crumbs past the new value count are detached and dropped, e.g. going from four
                // crumbs to two removes indexes 2 and 3.
                for (int i = _breadcrumbValues.Count; i < _breadCrumbs.Count; i++)
                {
                    RemoveSubview((CPIconLabelButton)_breadCrumbs[i]);
                }
                _breadCrumbs.RemoveRange(_breadcrumbValues.Count, _breadCrumbs.Count - _breadcrumbValues.Count);
            }

            if (animate)
            {
                // While a click animation is running, no second animation starts; that animation's
                // completion handler calls RefreshLayout anyway.
                if (!_isAnimiating)
                {
                    Animate(CurrentTheme.AnimationDuration, () => 
                    {
                        RefreshLayout();
                    });
                }
            }
            else
            { 
                // With no animation, the new layout is applied at once.
                RefreshLayout();
            }
        }

        public void SetWidgetDescription(string descriptionText)
        {
            _widgetDescription = descriptionText;
        }

        public void SetDashboardTitle(string title)
        {
            // Kept for the ellipsis popup, which lists the dashboard by this text under index -1.
            _dashboardTitle =  title;
            _dashboardBC.SetText(title);
            RefreshLayout();
        }

        void DashboardTitleClicked()
        {
            // Delegate takes precedence: if set, DashboardTitleClickedBlock is ignored. The
            // delegate gets true with -1 to mean the dashboard rather than a crumb level.
            if (Delegate != null)
            {
                Delegate.WidgetHeaderTitleClicked(true, -1);
            }
            else
            {
                if (DashboardTitleClickedBlock != null)
                {
                    DashboardTitleClickedBlock();
                }
            }
        }

        void BreadCrumbClicked(int index)
        {
            // Ignored unless someone listens, so an unobserved header never trims its own trail.
            if (Delegate != null || BreadcrumbClickedBlock != null)
            {
                // Counts the levels after the clicked one. With four values, clicking index 1
                // gives 4 - 1 - 1 = 2, and the last two crumbs are popped.
                int removeCount = _breadcrumbValues.Count - 1 - index;

                // move breadcrumbs to remove, to save to remove them after animation is completed
                for (int i = 0; i < removeCount; i++)
                {
                    // Pops from the end, so _breadCrumbsToRemove holds the removed crumbs
                    // last-first. They remain subviews until the animation completes.
                    CPIconLabelButton addedBC = (CPIconLabelButton)_breadCrumbs[_breadCrumbs.Count - 1];
                    _breadCrumbsToRemove.Add(addedBC);
                    _breadcrumbValues.RemoveAt(_breadcrumbValues.Count - 1);
                    _breadCrumbs.RemoveAt(_breadCrumbs.Count - 1);
                }

                // In the two-line condensed layout the survivors are simply relaid out under
                // animation; otherwise the clicked crumb becomes the title with a slide-out
                // effect.
                if (_isInCondencedView)
                {
                    _isAnimiating = true;
                    Animate(CurrentTheme.AnimationDuration, () =>
                    {
                        RefreshLayout();
                    }, (o) => RemoveBreadCrumbAnimiationComplete());
                }
                else
                {
                    _isAnimiating = true;
                    CPIconLabelButton newTitle = (CPIconLabelButton)_breadCrumbs[index];
                    // _mainTitle takes the clicked crumb's text and jumps to its x position before
                    // the animation, so the title appears to grow out of the clicked crumb.
                    _mainTitle.SetText(newTitle.GetText());
                    MeasureView(_mainTitle, newTitle.CurrentX, _mainTitle.CurrentY, _mainTitle.CurrentWidth, _mainTitle.CurrentHeight);
                    Animate(CurrentTheme.AnimationDuration, () =>
                    {
                        RemoveBreadCrumbAnimation(index);
                    }, (o) => RemoveBreadCrumbAnimiationComplete());
                }

                // Listeners are told after the local trail has been trimmed. Delegate again wins
                // over the block, and the condition above guarantees one of them is set.
                if (Delegate != null)
                {
                    Delegate.WidgetHeaderTitleClicked(false, removeCount);
                }
                else
                {
                    BreadcrumbClickedBlock(removeCount);
                }
            }
        }

        private void EllipsisBreadCrumbClicked()
        {
            // Builds the popup from the indexes recorded during the last overflow layout. The
            // dashboard entry (-1) is skipped unless maximized.
            CPList list = new CPList();
            for (int i = 0; i < _breadCrumbsHidden.Count; i++)
            {
                int index = (int)_breadCrumbsHidden[i];
                string title = "";
                if (index == -1)
                {
                    if (!IsMaximized)
                    {
                        continue;
                    }
                    title = _dashboardTitle;
                }
                else
                {
                    title = (string)_breadcrumbValues[index];
                }
                // Each item carries its index as its value, which the handler unboxes and routes
                // through EllipsisItemClicked.
                list.Add(new CPPopupListItem(ContextId, null, title, index, (o) =>
                {
                    EllipsisItemClicked((int)o);
                    return true;
                }));
            }

            CPPopupManager.ShowList(_ellipsisBC, _ellipsisBC, list, CPPopupPosition.Left);
        }

        private void EllipsisItemClicked(int index)
        {
            // -1 means the dashboard entry; any other value is a crumb index and goes through the
            // normal trim path.
            if (index == -1)
            {
                DashboardTitleClicked();
            }
            else
            {
                BreadCrumbClicked(index);
            }
        }

        /// <summary>
        /// The animation body. The clicked crumb is restyled as the bold title at the large font
        /// and sized to fit; the removed crumbs are then stacked leftward so each ends where the
        /// next begins, the first one ending at the title's right edge.
        /// </summary>
        private void RemoveBreadCrumbAnimation(int index)
        {
            CPIconLabelButton title = (CPIconLabelButton)_breadCrumbs[index];
            StyleLastBreadCrumb(title, _largeFontSize);
            title.BringToFront();
            title.CalculateSizeToFit();
            double startX = title.CurrentX;
            double titleWidth = title.GetCalculatedWidth();
            MeasureView(title, startX, title.CurrentY, titleWidth, title.CurrentHeight);

            // With the title at x 0 and width 120, removed crumbs of width 60 and 40 are placed at
            // 60 and then 20, all ending inside the title's frame.
            double x = startX + titleWidth;
            for (int i = 0; i < _breadCrumbsToRemove.Count; i++)
            {
                CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbsToRemove[i];
                x -= bc.CurrentWidth;
                MeasureView(bc, x, bc.CurrentY, bc.CurrentWidth, bc.CurrentHeight, 0);
            }
        }

        private void RemoveBreadCrumbAnimiationComplete()
        {
            // Only now are the slid-out crumbs detached. Clearing the flag and relaying out lets
            // SizeChanged restore the normal arrangement.
            for (int i = 0; i < _breadCrumbsToRemove.Count; i++)
            {
                CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbsToRemove[i];
                RemoveSubview(bc);
            }
            _breadCrumbsToRemove.Clear();

            _isAnimiating = false;
            RefreshLayout();
        }

        public void ApplyTheme(DashboardTheme theme)
        {
            _theme = theme;
            // The ellipsis uses the foreground colour at 40 percent opacity so it reads as
            // secondary to the crumbs.
            _ellipsisBC.SetColor(ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(_theme.ForegroundColor, DashboardTheme.OPACITY_40)));
            SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));
            RefreshLayout();
        }

        CPIconLabelButton CreateBreadCrumb(string label, bool addToList)
        {
            CPIconLabelButton titleView = new CPIconLabelButton(ContextId, SizingGuide, CPIconButtonStyle.CleanButton, true);
            titleView.IsFocusable = false;
            titleView.SetText(label);
            titleView.SetDropDownIcon(UIPathIcons.Icons().GetRightArrowIcon());
            // The index is captured at creation, so the click handler always reports the position
            // the crumb was appended at.
            int bcIndex = _breadCrumbs.Count;
            UIUtility.SetAccessibilityName(titleView, "breadCrumb", label);
            AddSubview(titleView);

            // Only list crumbs get the indexed click handler; the dashboard crumb's handler is
            // added by the constructor.
            if (addToList)
            {
                titleView.AddClickHandler((x, y) => BreadCrumbClicked(bcIndex));
                _breadCrumbs.Add(titleView);
            }

            return titleView;
        }

        public void RefreshLayout()
        {
            if (_mainTitle != null)
            {
                // Clicking the title opens the editor only when editing and not maximized. In
                // every other state the handler is cleared by passing null.
                if (!IsMaximized && (IsInEditMode || IsInEditor))
                {
                    _mainTitle.SetCursor(CPCursors.Hand);
                    _mainTitle.AddClickHandler((x, y) => EditTitle());
                }
                else
                {
                    _mainTitle.SetCursor(CPCursors.Arrow);
                    _mainTitle.AddClickHandler((PointExecutionBlock)null);
                }
            }
            SetCursor((IsInEditMode || IsInEditor) ? CPCursors.Hand : CPCursors.Arrow);
            // Layout is skipped until the view has a real size, which avoids measuring against a
            // zero-width frame.
            if (CurrentHeight > 0 && CurrentWidth > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// Styles a crumb as the current title: no arrow, disabled, theme colours, bold font.
        /// _mainTitle mirrors its text and font but stays hidden until SizeChanged shows it over
        /// this crumb's frame.
        /// </summary>
        private void StyleLastBreadCrumb(CPIconLabelButton bc, float fontSize)
        {
            bc.SetIcon(null);
            bc.Update();
            bc.SetColor(ColorUtility.ConvertToNative(_theme.ForegroundColor));
            bc.SetOverrideBackgroundColor(ColorUtility.ConvertToNative(_theme.WidgetBackgroundColor));
            bc.Disable();
            bc.SetFont(CurrentTheme.BoldFont);
            bc.SetOverrideFontSize(fontSize);
            bc.IsHidden = false;

            _mainTitle.SetColor(ColorUtility.ConvertToNative(_theme.ForegroundColor));
            _mainTitle.SetBackgroundColor(ColorUtility.ConvertToNative(_theme.WidgetBackgroundColor));
            _mainTitle.SetText(bc.GetText());
            _mainTitle.SetFont(CurrentTheme.BoldFont);
            _mainTitle.SetOverrideFontSize(fontSize);
            _mainTitle.IsHidden = true;
        }

        /// <summary>
        /// Styles a non-final crumb with the arrow icon and bold font. It stays clickable only when
        /// IsBreadcrumbInteractable is set.
        /// </summary>
        void StyleBreadCrumb(CPIconLabelButton bc, float fontSize)
        {
            bc.SetDropDownIcon(UIPathIcons.Icons().GetRightArrowIcon());
            bc.Update();
            bc.SetOverrideBackgroundColor(ColorUtility.ConvertToNative(_theme.WidgetBackgroundColor));
            bc.SetFont(CurrentTheme.BoldFont);
            bc.SetOverrideFontSize(fontSize);
            if (IsBreadcrumbInteractable)
            {
                bc.Enable();
            }
            else
            {
                bc.Disable();
            }
        }

        /// <summary>
        /// Unhides the ellipsis at the current font size. Disabled means it is shown only as a
        /// marker and does not open the popup.
        /// </summary>
        private void StyleEllipsisBreadCrumb(bool isEnabled)
        {
            _ellipsisBC.IsHidden = false;
            float fontSize = IsMaximized ? _largeFontSize : _regularFontSize;
            _ellipsisBC.SetFont(CurrentTheme.BoldFont);
            _ellipsisBC.SetOverrideFontSize(fontSize);
            if (isEnabled)
            {
                _ellipsisBC.Enable();
            }
            else
            {
                _ellipsisBC.Disable();
            }
        }

        public override void SizeChanged(double w, double h)
        {
            // Hides the ellipsis and edit icon first so each branch below shows only what it lays
            // out. x is the running left edge as views are placed left to right.
            base.SizeChanged(w, h);
            _ellipsisBC.IsHidden = true;
            _editTitleIcon.IsHidden = true;
            _editTitleIcon.SetColor(ColorUtility.ConvertToNative(ColorUtility.LightenOrDarkenColor(_theme.ForegroundColor, 0.2)));
            _editTitleIcon.SetBackgroundColor(ColorUtility.ConvertToNative(_theme.WidgetBackgroundColor));
            _editTitleIcon.ClipToBounds = true;
            _editTitleIcon.CalculateSizeToFit();
            // Space for the edit icon is reserved only inside the editor; otherwise it is zero.
            double editIconSize = IsInEditor ? _editTitleIcon.GetCalculatedWidth() : 0;
            _isInCondencedView = false;
            double x = 0;
            float fontSize = IsMaximized ? _largeFontSize : _regularFontSize;
            int numOfBreadcrumbs = _breadCrumbs.Count;

            if (numOfBreadcrumbs > 0)
            {
                // Build the dashboard breadcrumb if it is maximized
                if (_dashboardBC != null && IsMaximized && !IsInEditor)
                {
                    StyleBreadCrumb(_dashboardBC, fontSize);
                    _dashboardBC.CalculateSizeToFit();
                    double bcWidth = _dashboardBC.GetCalculatedWidth();
                    // The dashboard crumb is dropped when it is wider than 60 percent of the
                    // header; at w = 500 it must be at most 300 wide.
                    double maxWidth = (double)(w * 0.6);

                    // If the breadcrumb width is larger than 60% of the total width
                    // do not add it to avoid any error with the title
                    if (bcWidth <= maxWidth)
                    {
                        _dashboardBC.IsHidden = false;

						// When the features delegate turns the dashboard title off, the crumb is
						// still unhidden but takes no space and is not measured.
						if (FeaturesDelegate == null || FeaturesDelegate.ShowBreadcrumbDashboardTitle)
						{
							MeasureView(_dashboardBC, x, 0, bcWidth, h);
							x += bcWidth;
						}
                    }
                    else
                    {
                        _dashboardBC.IsHidden = true;
                    }
                }
                else if (_dashboardBC != null)
                {
                    _dashboardBC.IsHidden = true;
                }

                for (int i = 0; i < numOfBreadcrumbs; i++)
                {
                    CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbs[i];
                    bc.IsHidden = false;

                    if (i == numOfBreadcrumbs - 1)
                    {
                        StyleLastBreadCrumb(bc, fontSize);
                    }
                    else
                    {
                        StyleBreadCrumb(bc, fontSize);
                    }

                    // Each crumb gets at most the space left after what is already placed and the
                    // edit icon; later crumbs can shrink to zero width.
                    double width = w - x - editIconSize;
                    if (i == numOfBreadcrumbs - 1)
                    {
                        // The title is centred vertically at its natural height. _mainTitle and
                        // the hidden last crumb share the frame so that animations can start from
                        // the crumb's position.
                        _mainTitle.IsHidden = false;
                        width = Math.Max(width, 0);
                        _mainTitle.CalculateSizeToFit();

                        double height = _mainTitle.GetCalculatedHeight();
                        double actualWidth = Math.Min(width, _mainTitle.GetCalculatedWidth());
                        MeasureView(_mainTitle, x, (h - height) / 2, actualWidth, height);
                        MeasureView(bc, x, (h - height) / 2, actualWidth, height);
                        bc.IsHidden = true;
                        x += actualWidth;
                    }
                    else
                    {
                        bc.CalculateSizeToFit();
                        double actualWidth = Math.Min(width, bc.GetCalculatedWidth());
                        MeasureView(bc, x, 0, actualWidth, h);
                        x += actualWidth;
                    }
                }

                if (IsInEditor)
                {
                    _editTitleIcon.IsHidden = false;
                    MeasureView(_editTitleIcon, x, h / 2 - editIconSize / 2, editIconSize, editIconSize);
                    x += h;
                }

                // The branches below re-layout crumbs already placed above, for a narrow area or
                // when the first pass ran past the right edge.
                if (numOfBreadcrumbs > 1)
                {
                    if (IsBreadcrumbInteractable && CurrentTheme.IsSmallArea(w) && !SkipSmallAreaCheck)
                    {
                        // Two-line mode: the second-last crumb sits on top and the title below,
                        // while all earlier crumbs and the dashboard are hidden.
                        _isInCondencedView = true;

                        // The int cast truncates, so h = 45 gives yPos = 22. The same value is
                        // used as the title's top and its height.
                        double yPos = (int)h/2;

                        double realX = 0;

                        _dashboardBC.IsHidden = true;

                        for (int i = 0; i < numOfBreadcrumbs - 2; i++)
                        {
                            CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbs[i];
                            bc.IsHidden = true;
                        }

                        // 2nd last breadcrumb
                        CPIconLabelButton secondLastBC = (CPIconLabelButton)_breadCrumbs[numOfBreadcrumbs - 2];
                        secondLastBC.SetFont(CurrentTheme.BoldFont);
                        secondLastBC.SetOverrideFontSize((float)CurrentTheme.FontSizeBody);
                        secondLastBC.CalculateSizeToFit();
                        secondLastBC.SetOverrideBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(ColorUtility.TransparentColor));
                        realX = Math.Min(w - editIconSize, secondLastBC.GetCalculatedWidth());
                        double height = secondLastBC.GetCalculatedHeight();
                        // The small negative top pulls the parent crumb up so both lines fit in
                        // the header height.
                        MeasureView(secondLastBC, 0, -CurrentTheme.Padding5, realX, height);

                        // last breadcrumb
                        CPIconLabelButton lastBreadcrumb = (CPIconLabelButton)_breadCrumbs[numOfBreadcrumbs - 1];
                        _mainTitle.IsHidden = false;
                        double remainingWidth = w;
                        double secondLastBCx = 0;
                        if (IsInEditor)
                        {
                            remainingWidth -= editIconSize;
                        }
                        if (numOfBreadcrumbs > 1 || !IsInEditor)
                        {
                            _mainTitle.SetFont(CurrentTheme.BoldFont);
                            _mainTitle.SetOverrideFontSize((float)CurrentTheme.FontSizeBody);
                            _mainTitle.CalculateSizeToFit();
                            secondLastBCx = Math.Min(remainingWidth, _mainTitle.GetCalculatedWidth());
                            MeasureView(lastBreadcrumb, 0, yPos, secondLastBCx, yPos);
                            MeasureView(_mainTitle, 0, yPos, secondLastBCx, yPos);
                        }
                        else  // This is for no breadcrumb title edit mode.
                        {
                            _mainTitle.CalculateSizeToFit();
                            double newheight = _mainTitle.GetCalculatedHeight();
                            secondLastBCx = Math.Min(remainingWidth, _mainTitle.GetCalculatedWidth());
                            MeasureView(lastBreadcrumb, 0, (h - newheight)/2, secondLastBCx, newheight);
                            MeasureView(_mainTitle, 0, (h - newheight)/2, secondLastBCx, newheight);
                        }

                        lastBreadcrumb.IsHidden = true;

                        if (IsInEditor)
                        {
                            // The edit icon follows whichever of the two lines is wider.
                            MeasureView(_editTitleIcon, Math.Max(secondLastBCx, realX), 0, editIconSize, editIconSize);
                        }
                    }
                    else if (x >= w)
                    {
                        // Overflow path. Leading crumbs are hidden one by one behind the ellipsis
                        // until the rest fit, and each hidden index is recorded for the popup.
                        if (IsBreadcrumbInteractable)
                        {
                            // build ellipsis items tooltip
                            _breadCrumbsHidden.Clear();
                            StyleEllipsisBreadCrumb(true);
                            _ellipsisBC.CalculateSizeToFit();
                            double ellipsisWidth = _ellipsisBC.GetCalculatedWidth();
                            // x first gains the ellipsis width and, outside the editor, loses the
                            // dashboard width, since the dashboard always moves into the popup.
                            x += ellipsisWidth;
                            if (!IsInEditor)
                            {
                                _breadCrumbsHidden.Add(-1);
                                x -= _dashboardBC.GetCalculatedWidth();
                                _dashboardBC.IsHidden = true;
                            }

                            double updatedXPosition = 0;
                            bool showedEllipsis = false;
                            int i = 0;
                            for (; i < numOfBreadcrumbs - 1; i++)
                            {
                                // Show the Ellispsis and if even wider then start hiding more.
                                if (x > w)
                                {
                                    if (!showedEllipsis)
                                    {
                                        MeasureView(_ellipsisBC, 0, 0, ellipsisWidth, h);
                                        updatedXPosition += ellipsisWidth;
                                        x += ellipsisWidth;
                                    }

                                    showedEllipsis = true;

                                    CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbs[i];
                                    bc.IsHidden = true;
                                    _breadCrumbsHidden.Add(i);
                                    x -= bc.GetCalculatedWidth();
                                }
                                else
                                {
                                    break;
                                }
                            }

                            // Start displaying the breadcrumbs
                            for (int j = i; j < numOfBreadcrumbs - 1; j++)
                            {
                                CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbs[j];
                                double bcWidth = bc.GetCalculatedWidth();
                                if (j == numOfBreadcrumbs - 1)
                                {
                                    double remainingWidth = w - updatedXPosition;
                                    if (IsInEditor)
                                    {
                                        remainingWidth -= editIconSize;
                                    }
                                    bcWidth = Math.Min(bcWidth, remainingWidth);
                                }
                                MeasureView(bc, updatedXPosition, 0, bcWidth, h);
                                updatedXPosition += bcWidth;
                            }

                            // This fetches the last crumb, which stays hidden under _mainTitle
                            // placed in the space that remains.
                            CPIconLabelButton secondLastBreadcrumb = (CPIconLabelButton)_breadCrumbs[numOfBreadcrumbs - 1];
                            _mainTitle.IsHidden = false;
                            double remainingWidthForTitle = w - updatedXPosition - editIconSize;
                            _mainTitle.CalculateSizeToFit();
                            double height = _mainTitle.GetCalculatedHeight();
                            double titleWidth = Math.Min(remainingWidthForTitle, _mainTitle.GetCalculatedWidth());
                            MeasureView(_mainTitle, updatedXPosition, (h - height) / 2, titleWidth, height);
                            MeasureView(secondLastBreadcrumb, updatedXPosition, (h - height) / 2, titleWidth, height);
                            secondLastBreadcrumb.IsHidden = true;
                            updatedXPosition += titleWidth;

                            if (IsInEditor)
                            {
                                MeasureView(_editTitleIcon, updatedXPosition, 0, editIconSize, editIconSize);
                            }
                        }
                        else // only dashboard title can fit
                        {
                            // Without interactable crumbs the ellipsis is only a disabled marker:
                            // every crumb except the last is hidden and the title gets the rest of
                            // the width at body font.
                            for (int i = 0; i < numOfBreadcrumbs - 1; i++)
                            {
                                CPIconLabelButton hiddenBC = (CPIconLabelButton)_breadCrumbs[i];
                                hiddenBC.IsHidden = true;
                            }
                            StyleEllipsisBreadCrumb(false);
                            _ellipsisBC.CalculateSizeToFit();
                            double ellipsisWidth = _ellipsisBC.GetCalculatedWidth();
                            MeasureView(_ellipsisBC, 0, 0, ellipsisWidth, h);
                            CPIconLabelButton bc = (CPIconLabelButton)_breadCrumbs[numOfBreadcrumbs - 1];
                            bc.SetFont(CurrentTheme.BoldFont);
                            bc.SetOverrideFontSize(_regularFontSize);

                            _mainTitle.SetFont(CurrentTheme.BoldFont);
                            _mainTitle.SetOverrideFontSize((float)CurrentTheme.FontSizeBody);
                            _mainTitle.IsHidden = false;
                            double remainingWidthForTitle = w - ellipsisWidth;
                            _mainTitle.CalculateSizeToFit();
                            double height = _mainTitle.GetCalculatedHeight();
                            double titleWidth = Math.Min(remainingWidthForTitle, _mainTitle.GetCalculatedWidth());
                            MeasureView(bc, ellipsisWidth, (h - height) / 2, titleWidth, height);
                            MeasureView(_mainTitle, ellipsisWidth, (h - height) / 2, titleWidth, height);
                            bc.IsHidden = true;

                            if (IsInEditor)
                            {
                                MeasureView(_editTitleIcon, ellipsisWidth + titleWidth, 0, h, h);
                            }
                        }
                    }
                }
                else if (!IsInEditor && !_infoIconButton.IsHidden)
                {
                    // If info icon needs to be added
                    // Width of the button is on the view bounds but the actual button hit is CurrentTheme.VerySmallHitSize
                    // Calculate the correct x,y position depending on Icon size and button hit size
                    double buttonSize = CurrentTheme.VerySmallHitSize;
                    double diff = (buttonSize - _infoIconButton.OverrideIconSize) / 2;                    
                    x = x - diff + CurrentTheme.Padding3;
                    MeasureView(_infoIconButton, x, (h - buttonSize) / 2, buttonSize, buttonSize);
                    x += buttonSize;
                }
            }

            // With a description, the tooltip goes on the first crumb if it is visible, otherwise
            // on _mainTitle, and shows the title text with the description.
            if (!CPStringUtility.IsBlank(_widgetDescription))
            {
                _mainTitle.SetTooltip(null, null);
                CPIconLabelButton titleView = GetWidgetTitleView();
                if (titleView != null)
                {
                    titleView.SetTooltip((titleView).GetText(), _widgetDescription);
                }
            }
        }

        /// <summary>
        /// Prefers a visible first crumb, then a visible _mainTitle, and returns null when neither
        /// is showing.
        /// </summary>
        private CPIconLabelButton GetWidgetTitleView()
        {
            if (_breadCrumbs.Count > 0 && !((CPIconLabelButton)_breadCrumbs[0]).IsHidden)
            {
                return (CPIconLabelButton)_breadCrumbs[0];
            }
            else if (!_mainTitle.IsHidden)
            {
                return _mainTitle;
            }
            return null;
        }
    }
}
