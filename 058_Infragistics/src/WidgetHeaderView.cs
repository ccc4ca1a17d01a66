/*
 * A widget header bar. It holds a title child and buttons for the overflow menu, maximize action,
 * change visualization, statistical functions, flip grid, minimize or back, view data and edit,
 * plus an optional indicator icon. Button clicks are forwarded as action strings to the Delegate's
 * WidgetHeaderActionInvoked, and the header is then laid out again. SizeChanged reads the mode
 * properties IsMaximized, IsEditMode and IsInEditor together with the public feature flags. It
 * hides the toolbar buttons, then shows and places only those the current mode allows, stacking
 * them leftward from the right edge, and gives the title the width that remains. RefreshLayout
 * reruns SizeChanged only once the view has a nonzero size, so setters called earlier only store
 * state.
 */
using System;
using System.Windows;

namespace Infragistics
{
    //* view class;
    public class WidgetHeaderView : CPViewBase
    {
        #region Public Members
        /// <summary>
        /// These are plain fields. Setting one does not lay the header out again; SizeChanged reads
        /// them on its next run.
        /// </summary>
        public bool FlipGridEnabled;
        public bool ChangeVisualizationEnabled;
        public bool StatisticalFunctionsEnabled;
        /// <summary>
        /// Picks the view data button's text: ViewChart when true, ViewData when false. Both
        /// SizeChanged and UpdateIcons read it.
        /// </summary>
        public bool IsShowingRawData;
        /// <summary>
        /// Only consulted when the header is maximized and not in the editor, where it adds the
        /// overflow button.
        /// </summary>
        public bool ShowMenu;
        /// <summary>
        /// Lets the minimize button appear when the header is maximized and not in the editor. It
        /// also affects the minimize visibility set by IsMaximized and StripToolsForExport.
        /// </summary>
        public bool MinimizeEnabled;
        #endregion

        #region Constructor
        //* constructor
        public WidgetHeaderView(string contextId) : base(contextId)
        {
            this.ClipToBounds = true;
            // Fixed at construction. It selects the minimize button's icon, which side it sits on
            // and its accessibility name prefix.
            _isSdk = global::Reveal.Sdk.SdkUtility.IsEmbedded();

            _indicatorIcon = new CPIconLabelButton(this.ContextId, this.SizingGuide, CPIconButtonStyle.None);
            _indicatorIcon.IsHidden = true;
            _indicatorIcon.SetOutlineOnly(false);
            _indicatorIcon.SetCursor(CPCursors.None);
            // Clicking the indicator shows the tooltip that ShowWidgetIndicator set.
            _indicatorIcon.AddClickHandler((x, y) =>
            {
                this.DisplayWarningInfo();
            });
            AddSubview(_indicatorIcon);
            UIUtility.SetAccessibilityName(_indicatorIcon, "indicatorIcon");

            _title = new WidgetHeaderTitle(this.ContextId, this.SizingGuide);
            AddSubview(_title);

            _label = new AnimatedLabel(ContextId);
            _label.SetTextAlignment(TextAlignment.Left);
            AddSubview(_label);

            _overFlowButton = this.CreateButton(WidgetView.OverflowAction, UIPathIcons.Icons().GetOverflowIcon());
            _overFlowButton.IsHidden = true;
            UIUtility.SetAccessibilityName(_overFlowButton, "widgetOverflowButton");
            AddSubview(_overFlowButton);

            // Created with no icon; SetMinimizedActionIcon supplies the icon and decides whether
            // the button can be shown.
            _minimizedActionButton = this.CreateButton(WidgetView.MinimizedStateAction, null);
            _minimizedActionButton.IsHidden = true;
            UIUtility.SetAccessibilityName(_minimizedActionButton, "minimizedActionButton");
            AddSubview(_minimizedActionButton);

            _changeVizButton = this.CreateButton(WidgetView.ChangeVizAction, EMIcons.Icons().GetChangeVisualizationIcon());
            _changeVizButton.SetOutlineOnly(false);
            _changeVizButton.IsHidden = true;
            UIUtility.SetAccessibilityName(_changeVizButton, "changeVizButton");
            AddSubview(_changeVizButton);

            _statisticalFunctionsButton = this.CreateButton(WidgetView.AdvancedAnalyticsAction, EMIcons.Icons().GetMagicBallIcon());
            _statisticalFunctionsButton.SetOutlineOnly(false);
            _statisticalFunctionsButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StatisticalFunctions), null);
            _statisticalFunctionsButton.IsHidden = true;
            UIUtility.SetAccessibilityName(_statisticalFunctionsButton, "statisticalFunctionsButton");
            AddSubview(_statisticalFunctionsButton);
            // Statistical functions start enabled, while the other public feature flags keep their
            // default of false.
            StatisticalFunctionsEnabled = true;

            _flipGridButton = this.CreateButton(WidgetView.FlipGridAction, UIPathIcons.Icons().GetGridIcon());
            _flipGridButton.SetOutlineOnly(false);
            _flipGridButton.IsHidden = true;
            UIUtility.SetAccessibilityName(_flipGridButton, "flipGridButton");
            AddSubview(_flipGridButton);

            // In the SDK the minimize button uses a minimize icon and is stacked on the right.
            // Otherwise it uses a back arrow and sits left of the title, pushing the title's start
            // to the right.
            if (_isSdk)
            {
                _minimizeButton = this.CreateButton(WidgetView.MinimizeAction, EMIcons.Icons().GetMinimizeIcon());
            }
            else
            {
                _minimizeButton = this.CreateButton(WidgetView.MinimizeAction, UIPathIcons.Icons().GetBackButtonArrowIcon());
            }
            UIUtility.SetAccessibilityName(_minimizeButton, "minimizeButton");
            AddSubview(_minimizeButton);

            // A text-style button that sends FlipGridAction, the same action as the flip grid
            // icon. Its text is set in SizeChanged and UpdateIcons.
            _viewDataButton = new CPIconLabelButton(this.ContextId, this.SizingGuide, CPIconButtonStyle.Text);
            _viewDataButton.IsHidden = true;
            _viewDataButton.AddClickHandler((x, y) =>
            {
                this.ActionInvoked(WidgetView.FlipGridAction);
            });
            UIUtility.SetAccessibilityName(_viewDataButton, "viewDataButton");
            AddSubview(_viewDataButton);

            // SizeChanged never hides the edit button. Only SetEditButtonVisibility changes it,
            // and layout places it on the right whenever it is visible.
            _editButton = new CPIconButton(this.ContextId, this.SizingGuide, CPIconButtonStyle.Accent);
            _editButton.SetIcon(EMIcons.Icons().GetEditIcon());
            _editButton.IsHidden = true;
            _editButton.AddClickHandler((x, y) =>
            {
                this.ActionInvoked(WidgetView.EditAction);
            });
            AddSubview(_editButton);
        }
        #endregion

        #region Private Members
        string SizingGuide
        {
            get
            {
                // The header's buttons, the indicator and the title are all built with the small
                // button guide.
                return CPTheme.ButtonGuideStyleSmall;
            }
        }

        void DisplayWarningInfo()
        {
            // Shows the indicator's tooltip for a duration of 2, as passed to
            // ShowTooltipForDuration.
            this._indicatorIcon.ShowTooltipForDuration(2);
        }

        #endregion

        #region Methods
        /// <summary>
        /// This does not lay the header out again. At the next SizeChanged the indicator is placed
        /// at the top-left as a square, and the title's start moves to x = h.
        /// </summary>
        public void ShowWidgetIndicator(PathIcon icon, string tooltip)
        {
            this._indicatorIcon.SetIcon(icon);
            this._indicatorIcon.SetTooltip(tooltip, null);
            this._indicatorIcon.IsHidden = false;
        }

        public void HideWidgetIndicator()
        {
            this._indicatorIcon.IsHidden = true;
        }

        public void SetMinimizedActionIcon(PathIcon icon, int iconColorInt)
        {
            _minimizedActionButton.SetIcon(icon);
            // The button can show only when an icon is given and the delegate allows maximizing.
            // The result is cached in _canMaximize so SizeChanged can decide whether to place the
            // button. A non-null icon needs Delegate set, because it is called here.
            _canMaximize = icon != null && this.Delegate.CanMaximizeVisualization();
            _minimizedActionButton.IsHidden = !_canMaximize;

            // A color of -1 means "use the theme foreground", which needs ApplyTheme to have run
            // first.
            if (iconColorInt == -1)
            {
                iconColorInt = _theme.ForegroundColor;
            }
            _minimizedActionButton.SetColor(NativeColorUtility.ConvertIntToNativeColor(iconColorInt));
            _minimizedActionButton.Update();
        }

        public void SetEditButtonVisibility(bool visible)
        {
            // Takes effect at the next SizeChanged, which places the edit button whenever it is
            // not hidden.
            this._editButton.IsHidden = !visible;
        }

        public virtual void UpdateButtons()
        {
            // Starts a size change so SizeChanged can rerun with the current flags.
            this.TriggerSizeChanged();
        }
        #endregion

        #region Protected
        /// <summary>
        /// Each button's click handler captures its action string, so a click passes that string to
        /// ActionInvoked.
        /// </summary>
        protected CPIconLabelButton CreateButton(string action, PathIcon icon)
        {
            var button = new CPIconLabelButton(this.ContextId, this.SizingGuide, CPIconButtonStyle.None);
            button.SetIcon(icon);
            button.AddClickHandler((x, y) =>
            {
                this.ActionInvoked(action);
            });

            return button;
        }
        #endregion 
       

        #region Properties

        //* delegate;
        public WidgetHeaderDelegate Delegate
        {
            get
            {
                return this._delegate;
            }
            set
            {
                // The title receives the same delegate, so both report to one object.
                this._delegate = value;
                this._title.Delegate = this._delegate;
            }
        }
        public WidgetViewFeaturesDelegate FeaturesDelegate
        {
            get
            {
                return this._featuresDelegate;
            }
            set
            {
                // As with Delegate, the same object is forwarded to the title.
                this._featuresDelegate = value;
                this._title.FeaturesDelegate = this._featuresDelegate;
            }
        }
        /// <summary>
        /// Notifies the delegate, if one is set, with a null second argument. The header is then
        /// laid out again whether or not a delegate exists.
        /// </summary>
        private void ActionInvoked(string action)
        {
            if (this.Delegate != null)
            {
                this.Delegate.WidgetHeaderActionInvoked(action, null);
            }

            RefreshLayout();
        }

        public virtual CPViewBase GetRelativeViewForEditorView()
        {
            // Returns the overflow button unless a subclass overrides this method.
            return _overFlowButton;
        }

        public CPIconLabelButton OverflowButton
        {
            get
            {
                return this._overFlowButton;
            }
        }

        public CPIconLabelButton ChangeVizButton
        {
            get
            {
                return this._changeVizButton;
            }
        }

        public CPIconLabelButton StatisticalFunctionsButton
        {
            get
            {
                return this._statisticalFunctionsButton;
            }
        }

        public CPIconLabelButton FlipGridButton
        {
            get
            {
                return this._flipGridButton;
            }
        }

        protected CPIconLabelButton ViewDataButton
        {
            get
            {
                return _viewDataButton;
            }
        }

        protected CPIconLabelButton IndicatorIcon
        {
            get
            {
                return _indicatorIcon;
            }
        }

        public void SetAccessibilityNameForWidgetTitle(string widgetTitle)
        {
            // Each accessible name combines a fixed prefix with the widget title, so the controls
            // of different widgets get distinct names. The minimize button's prefix follows
            // _isSdk, in line with its icon.
            UIUtility.SetAccessibilityName(_minimizedActionButton, "minimizedAction_WidgetHeader_", widgetTitle);
            UIUtility.SetAccessibilityName(_overFlowButton, "overflow_WidgetHeader_", widgetTitle);
            UIUtility.SetAccessibilityName(_title, "title_WidgetHeader_", widgetTitle);
            UIUtility.SetAccessibilityName(_changeVizButton, "button_ChangeViz_", widgetTitle);

            if (this._isSdk)
            {
                UIUtility.SetAccessibilityName(_minimizeButton, "button_MinimizeWidget_", widgetTitle);
            }
            else
            {
                UIUtility.SetAccessibilityName(_minimizeButton, "button_BackWidget_", widgetTitle);
            }
            UIUtility.SetAccessibilityName(_statisticalFunctionsButton, "button_StatisticalFuntions_", widgetTitle);
        }

        public bool IsInEditor
        {
            get
            {
                return _isInEditorMode;
            }

            set
            {
                // Entering the editor shows the view data button, and leaving hides it. This does
                // not lay the header out again; SizeChanged applies the editor-specific placement
                // later.
                _isInEditorMode = value;
                _title.IsInEditor = _isInEditorMode;
                _viewDataButton.IsHidden = !IsInEditor;                
            }
        }

        public virtual void ApplyTheme(DashboardTheme theme)
        {
            // The stored theme supplies the margins in SizeChanged and the -1 color fallback in
            // SetMinimizedActionIcon. The minimized action button gets only a background here,
            // because its foreground comes from SetMinimizedActionIcon. This method does not lay
            // the header out again.
            this._theme = theme;
            this._title.ApplyTheme(theme);

            _overFlowButton.SetColor(theme.ResolveNativeColor(theme.ForegroundColor));
            _overFlowButton.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));
            
            _minimizedActionButton.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));

            _changeVizButton.SetColor(theme.ResolveNativeColor(theme.ForegroundColor));
            _changeVizButton.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));

            _statisticalFunctionsButton.SetColor(theme.ResolveNativeColor(theme.ForegroundColor));
            _statisticalFunctionsButton.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));

            _flipGridButton.SetColor(theme.ResolveNativeColor(theme.ForegroundColor));
            _flipGridButton.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));

            _minimizeButton.SetColor(theme.ResolveNativeColor(theme.ForegroundColor));
            _minimizeButton.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));

            _viewDataButton.SetColor(theme.ResolveNativeColor(theme.ForegroundColor));
            _viewDataButton.SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));
        }

        /// <summary>
        /// Only buttons that are currently visible are updated. The view data text is refreshed
        /// from IsShowingRawData before its update, and the header is laid out once at the end.
        /// </summary>
        public void UpdateIcons()
        {
            if (this._changeVizButton.IsHidden == false)
            {
                this._changeVizButton.Update();
            }

            if (_overFlowButton.IsHidden == false)
            {
                _overFlowButton.Update();
            }

            if (_minimizedActionButton.IsHidden == false)
            {
                _minimizedActionButton.Update();
            }

            if (_flipGridButton.IsHidden == false)
            {
                _flipGridButton.Update();
            }

            if (_viewDataButton.IsHidden == false)
            {
                _viewDataButton.SetText(this.IsShowingRawData ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewChart) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewData));
                _viewDataButton.Update();
            }

            RefreshLayout();
        }

        public void SetDashboardTitle(string title)
        {
            _title.SetDashboardTitle(title);
        }

        public void EditTitle()
        {
            _title.EditTitle();
        }

        public bool IsMaximized
        {
            get
            {
                return _isMaximized;
            }
            set
            {
                // changed holds the previous value, not a flag. MaximizeChanged runs only on a
                // real change, but the lines after it run on every set.
                var changed = _isMaximized;
                _isMaximized = value;
                if (changed != _isMaximized)
                {
                    this.MaximizeChanged();
                }

                //hide the minimize button if minimized or else show per minimize.
                _minimizeButton.IsHidden = MinimizeEnabled && !_isMaximized;
                _title.IsMaximized = _isMaximized;
                RefreshLayout();
            }
        }

        public bool IsEditMode
        {
            get
            {
                return _isEditMode;
            }
            set
            {
                // As with IsMaximized, the hook fires only on a change, but the title is updated
                // on every set.
                var changed = _isEditMode;
                _isEditMode = value;
                if (changed != _isEditMode)
                {
                    this.EditModeChanged();
                }

                _title.IsInEditMode = _isEditMode;
                // The title's breadcrumb is interactable only outside edit mode. The title runs
                // its own RefreshLayout after the header's.
                _title.IsBreadcrumbInteractable = !_isEditMode;
                RefreshLayout();
                _title.RefreshLayout();
            }
        }

        public void SetLabelParts(CPList labelParts, bool reset)
        {
            _title.SetLabelParts(labelParts, reset);
        }

        public void SetWidgetDescription(string descriptionText)
        {
            _title.SetWidgetDescription(descriptionText);
        }

        public void SetFlipGridIcon(PathIcon icon)
        {
            _flipGridButton.SetIcon(icon);
        }

        public void SetTitleIsVisible(bool isVisible)
        {
            // Stored inverted and applied in SizeChanged. The title is still measured into its
            // slot even when hidden.
            _isTitleHidden = !isVisible;
            RefreshLayout();
        }

        /// <summary>
        /// Does nothing here; subclasses may override it.
        /// </summary>
        public virtual void SetWidget(WidgetWrapper widget)
        {
        }

        void RefreshLayout()
        {
            // Skips layout while either dimension is 0, for example before the view is first
            // sized.
            if (CurrentHeight != 0 && CurrentWidth != 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// With hide true, the minimize button is hidden only if MinimizeEnabled is also true. With
        /// hide false, every button listed here is unhidden until the next SizeChanged recomputes
        /// them. The view data and edit buttons are left alone.
        /// </summary>
        public virtual void StripToolsForExport(bool hide)
        {
            _overFlowButton.IsHidden = hide;
            _minimizedActionButton.IsHidden = hide;
            _changeVizButton.IsHidden = hide;
            _flipGridButton.IsHidden = hide;
            _minimizeButton.IsHidden = MinimizeEnabled & hide;
            _statisticalFunctionsButton.IsHidden = hide;
        }
        #endregion

        #region Layout
        public override void SizeChanged(double w, double h)
        {
            // Layout runs in this order: reset, minimize, the mode-dependent right buttons, edit,
            // view data, statistical functions, indicator, then the title. occupiedW totals the
            // width taken from the right edge so far, and each square button is placed at w -
            // occupiedW. leftX is where the title starts.
            base.SizeChanged(w, h);

            // iconPadding is the title's base left inset and the view data button's right inset.
            // padding is the gap added between stacked icons in the maximized and statistical
            // groups.
            double iconPadding = this.CurrentTheme.Padding20;
            double padding = this.CurrentTheme.Padding3;
            double occupiedW = 0;

            // Every square button uses the overflow button's fit width as both its width and
            // height, and is centered vertically in h.
            _overFlowButton.CalculateSizeToFit();
            double iconWH = _overFlowButton.GetCalculatedWidth();

            // These six buttons are hidden on every pass and shown below only when the mode
            // allows. Visibility set on them elsewhere therefore does not outlast a layout.
            _statisticalFunctionsButton.IsHidden = true;
            _changeVizButton.IsHidden = true;
            _flipGridButton.IsHidden = true;
            _minimizeButton.IsHidden = true;
            _overFlowButton.IsHidden = true;
            _minimizedActionButton.IsHidden = true;

            // With a theme set, half the widget padding plus the widget margin is reserved on the
            // right. With no theme, the reserve is 0.
            if (_theme != null)
            {
                occupiedW += _theme.WidgetPadding / 2;
                occupiedW += _theme.WidgetMargin;
            }

            var leftX = iconPadding + (_theme != null ? _theme.WidgetMargin : 0);
            // In the SDK, minimize is the first right-side button. Otherwise it sits at leftX, and
            // the title moves right by one icon width.
            if (IsMaximized && MinimizeEnabled && !this.IsInEditor)
            {
                if (_isSdk)
                {
                    _minimizeButton.IsHidden = false;
                    occupiedW += iconWH;
                    this.MeasureView(_minimizeButton, w - occupiedW,
                        (h - iconWH) / 2, iconWH, iconWH);
                }
                else
                {
                    _minimizeButton.IsHidden = false;
                    this.MeasureView(_minimizeButton, leftX,
                            (h - iconWH) / 2, iconWH, iconWH);
                    leftX += iconWH;
                }
            }

            // The three branches are exclusive. Edit mode while not maximized gives overflow only.
            // Normal, not in the editor, not maximized and able to maximize gives the maximize
            // action only. Maximized and not in the editor gives the overflow, flip grid and
            // change visualization buttons, in that order from the right. Example with no theme,
            // no minimize, iconWH 24, padding 3, and ShowMenu and FlipGridEnabled both true:
            // overflow is at x = 400 - 27 = 373 and flip grid at 400 - 54 = 346 for w = 400.
            if (this.IsEditMode && !IsMaximized)
            {
                _overFlowButton.IsHidden = false;
                // The single-button branches add iconWH without the padding gap.
                occupiedW += iconWH;
                this.MeasureView(_overFlowButton, w - occupiedW,
                    (h - iconWH) / 2, iconWH, iconWH);
            }
            else if (!this.IsEditMode && !this.IsInEditor && !this.IsMaximized && this._canMaximize)
            {
                _minimizedActionButton.IsHidden = false;
                occupiedW += iconWH;
                this.MeasureView(_minimizedActionButton, w - occupiedW,
                    (h - iconWH) / 2, iconWH, iconWH);
            }
            else if (this.IsMaximized && !this.IsInEditor)
            {
                if (ShowMenu)
                {
                    _overFlowButton.IsHidden = false;
                    occupiedW += iconWH + padding;
                    this.MeasureView(_overFlowButton, w - occupiedW,
                    (h - iconWH) / 2, iconWH, iconWH);
                }

                if (this.FlipGridEnabled)
                {
                    _flipGridButton.IsHidden = false;
                    occupiedW += iconWH + padding;
                    this.MeasureView(_flipGridButton, w - occupiedW,
                    (h - iconWH) / 2, iconWH, iconWH);
                }

                if (this.ChangeVisualizationEnabled)
                {
                    _changeVizButton.IsHidden = false;
                    occupiedW += iconWH + padding;
                    this.MeasureView(_changeVizButton, w - occupiedW,
                        (h - iconWH) / 2, iconWH, iconWH);
                }
            }

            // The edit button is placed whenever it is visible, with no gap, to the left of
            // whatever is already placed.
            if (!_editButton.IsHidden)
            {
                occupiedW += iconWH;
                this.MeasureView(_editButton, w - occupiedW,
                    (h - iconWH) / 2, iconWH, iconWH);
            }

            // The view data button is placed at w - iconPadding - its width, measured from the
            // right edge regardless of occupiedW. Its width plus iconPadding is then added to
            // occupiedW, so later items sit further left.
            if (this.IsInEditor)
            {
                // The view data button takes SmallHitSize as its height, not the square icon size.
                double viewDataButtonHeight = this.CurrentTheme.SmallHitSize;

                _viewDataButton.SetText(this.IsShowingRawData ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewChart) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewData));
                _viewDataButton.CalculateSizeToFit();

                double viewDataButtonWidth = _viewDataButton.GetCalculatedWidth();

                this.MeasureView(_viewDataButton, w - iconPadding - viewDataButtonWidth,
                    (h - viewDataButtonHeight) / 2, viewDataButtonWidth, viewDataButtonHeight);

                occupiedW += viewDataButtonWidth + iconPadding;
            }

            // The statistical functions button shows in the editor or when maximized, if it is
            // enabled. This is the same rule ToggleViewDataButton applies.
            if (IsInEditor || IsMaximized)
            {
                if (this.StatisticalFunctionsEnabled)
                {
                    _statisticalFunctionsButton.IsHidden = false;
                    occupiedW += iconWH + padding;
                    this.MeasureView(_statisticalFunctionsButton, w - occupiedW,
                    (h - iconWH) / 2, iconWH, iconWH);
                }
            }

            // iconWH is reused here after the last square button. The indicator goes at the
            // top-left, and leftX becomes h, replacing the iconPadding and minimize offsets.
            if (!_indicatorIcon.IsHidden)
            {                
                _indicatorIcon.CalculateSizeToFit();
                iconWH = _indicatorIcon.GetCalculatedWidth();
                this.MeasureView(_indicatorIcon, 0, 0, iconWH, iconWH);
                leftX = h;
            }

            _title.IsHidden = _isTitleHidden;
            // The title fills the space between leftX and the right-side buttons. Example: w =
            // 400, occupiedW = 54, leftX = 20 gives a width of 326.
            this.MeasureView(_title, leftX, 0,
                w - occupiedW - leftX, h, this.CurrentTheme.RestOpacity);
        }
        #endregion

        /// <summary>
        /// Sets the view data button directly and recomputes the statistical button from the mode
        /// and hideButton, without laying the header out again. The next SizeChanged applies its
        /// own statistical rule, which does not consider hideButton.
        /// </summary>
        public void ToggleViewDataButton(bool hideButton)
        {
            if(_viewDataButton != null)
            {
                _viewDataButton.IsHidden = hideButton;
            }

            if (_statisticalFunctionsButton != null)
            {
                var display = (this.IsInEditor || IsMaximized) && this.StatisticalFunctionsEnabled && !hideButton;
                _statisticalFunctionsButton.IsHidden = !display;
            }
        }

        public void SetInfoIconData(bool visible, string descriptionText)
        {
            this._title.SetInfoIconData(visible, descriptionText);
        }

        #region Properties

        /// <summary>
        /// These hooks are called by the IsMaximized and IsEditMode setters only when the value
        /// changes, before the title and layout are updated.
        /// </summary>
        protected virtual void MaximizeChanged()
        {
        }
        protected virtual void EditModeChanged()
        {
        }
        #endregion

        #region Members

        AnimatedLabel _label;

        CPIconLabelButton _overFlowButton;
        CPIconLabelButton _changeVizButton;
        CPIconLabelButton _flipGridButton;
        CPIconLabelButton _minimizeButton;
        CPIconLabelButton _viewDataButton;
        CPIconLabelButton _indicatorIcon;
        CPIconLabelButton _minimizedActionButton;
        CPIconLabelButton _statisticalFunctionsButton;
        CPIconButton _editButton;

        [Weak]
        WidgetHeaderDelegate _delegate;

        [Weak]
        WidgetViewFeaturesDelegate _featuresDelegate;
        /// <summary>
        /// The title receives the delegates, theme, mode flags and text from this view, and is laid
        /// out in the width left after the buttons.
        /// </summary>
        WidgetHeaderTitle _title;
        //* protected
        protected DashboardTheme _theme;
        /// <summary>
        /// Written only by SetMinimizedActionIcon, so it stays false until that is called and the
        /// maximize action button stays hidden. _theme stays null until ApplyTheme, and SizeChanged
        /// treats null as zero margins.
        /// </summary>
        bool _canMaximize;
        bool _isTitleHidden;
        bool _isInEditorMode;
        bool _isMaximized;
        bool _isEditMode;
        readonly bool _isSdk;
        #endregion
    }
}
