/*
 * Drives a toolbar action drawn as a single flat icon button with a popup beside it, which shows
 * the title as a tooltip and, when the action has child Actions, serves as its submenu. When a row
 * is updated, OnUpdatingRowOverride makes or reuses the button and popup; UpdateButton and
 * UpdateTooltip then wire them to this object. ConfigureTooltip builds the text presenter, and
 * OpenPopup places the popup on the side of the button with room. Hover, click, focus and window
 * mouse-down handlers start and cancel delayed opens and closes through one DelayManager, sharing
 * the open, pinned, queued and pending-open flags.
 */
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Layouts;
using Infragistics.Reveal.Controls.Theming;
using Infragistics.Reveal.Controls.Theming.Implementation;
using Infragistics.Reveal.Controls.Toolbar;
using System;
using System.Runtime.CompilerServices;
using System.Windows;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    [WidgetCreatableNonLeaf]
    internal class ToolActionIconButton : ToolAction
    {
        #region Members
        /// <summary>
        /// Handle of the pending delayed close started by a mouse leave, or -1 when none is
        /// pending; it is kept so a re-entry can cancel it.
        /// </summary>
        private int _closePopupID = -1;
        /// <summary>
        /// Handle of the pending hover-delayed open, or -1 when none is pending; mouse leave and
        /// click cancel it.
        /// </summary>
        private int _openPopupID = -1;
        /// <summary>
        /// When true, leaving the button or the popup does not schedule a close. Only ClosePopup's
        /// delayed callback clears it; OpenPopup sets it to its argument.
        /// </summary>
        private bool _pinPopup;
        private bool _mouseIsOver;
        /// <summary>
        /// Guards both window listeners (SizeChanged and MouseDown) so they are added once; CleanUp
        /// removes them and resets it.
        /// </summary>
        private bool _hookedSizeChange;
        /// <summary>
        /// True once ConfigureTooltip has run for the current popup. UpdateTooltip resets it when
        /// the popup has no children, so a new presenter gets built.
        /// </summary>
        private bool _tooltipConfigured = false;
        /// <summary>
        /// Records an open request made before the popup or presenter existed, so UpdateTooltip or
        /// ConfigureTooltip can carry it out later.
        /// </summary>
        private bool _needsOpen = false;
        #endregion
        #region Additional Properties
        #region TooltipDelayPropertyInfo
        internal const string TooltipDelayPropertyName = "TooltipDelay";
        /// <summary>
        /// -1 means no override, and ActualTooltipDelay then takes Owner.ActualDropdownDelay.
        /// </summary>
        private int _tooltipDelay = -1;
        #endregion //TooltipDelayPropertyInfo
        #region ActualTooltipDelayPropertyInfo
        internal const string ActualTooltipDelayPropertyName = "ActualTooltipDelay";
        /// <summary>
        /// Starts at 500 and is recomputed in UpdateThemeOverride and when TooltipDelay is reported
        /// changed. It is the hover delay before the popup opens.
        /// </summary>
        private int _actualTooltipDelay = 500;
        #endregion //ActualTooltipDelayPropertyInfo
        #region TooltipOpenPropertyInfo
        /// <summary>
        /// True from the moment OpenPopup shows the popup until the popup's Closed event, not
        /// merely until ClosePopup is called.
        /// </summary>
        private bool _tooltipOpen;
        #endregion //TooltipOpenPropertyInfo

        #region ContentPaddingLeftPropertyInfo
        internal const string ContentPaddingLeftPropertyName = "ContentPaddingLeft";
        /// <summary>
        /// NaN means unset. The four content paddings are copied to their Actual counterparts in
        /// UpdateThemeOverride, and GetDesiredIconSpan skips a NaN side.
        /// </summary>
        private double _contentPaddingLeft = Double.NaN;
        #endregion //ContentPaddingLeftPropertyInfo

        #region ActualContentPaddingLeftPropertyInfo
        internal const string ActualContentPaddingLeftPropertyName = "ActualContentPaddingLeft";
        private double _actualContentPaddingLeft = Double.NaN;
        #endregion //ActualContentPaddingLeftPropertyInfo

        #region ContentPaddingTopPropertyInfo
        internal const string ContentPaddingTopPropertyName = "ContentPaddingTop";
        private double _contentPaddingTop = Double.NaN;
        #endregion //ContentPaddingTopPropertyInfo

        #region ActualContentPaddingTopPropertyInfo
        internal const string ActualContentPaddingTopPropertyName = "ActualContentPaddingTop";
        private double _actualContentPaddingTop = Double.NaN;
        #endregion //ActualContentPaddingTopPropertyInfo

        #region ContentPaddingRightPropertyInfo
        internal const string ContentPaddingRightPropertyName = "ContentPaddingRight";
        private double _contentPaddingRight = Double.NaN;
        #endregion //ContentPaddingRightPropertyInfo

        #region ActualContentPaddingRightPropertyInfo
        internal const string ActualContentPaddingRightPropertyName = "ActualContentPaddingRight";
        private double _actualContentPaddingRight = Double.NaN;
        #endregion //ActualContentPaddingRightPropertyInfo

        #region ContentPaddingBottomPropertyInfo
        internal const string ContentPaddingBottomPropertyName = "ContentPaddingBottom";
        private double _contentPaddingBottom = Double.NaN;
        #endregion //ContentPaddingBottomPropertyInfo

        #region ActualContentPaddingBottomPropertyInfo
        internal const string ActualContentPaddingBottomPropertyName = "ActualContentPaddingBottom";
        private double _actualContentPaddingBottom = Double.NaN;
        #endregion //ActualContentPaddingBottomPropertyInfo
        #endregion
        #region ExtraComponents
        /// <summary>
        /// The button and icon currently bound to this action. They are replaced when a row gets
        /// new components, and the old button's handlers are detached first.
        /// </summary>
        protected NativeUIButton _iconButton;
        protected NativeUIIcon _mainIcon;
        /// <summary>
        /// Set while asynchronous component creation is pending, so repeated row updates do not
        /// start a second creation.
        /// </summary>
        private bool _waitingForComponents;
        /// <summary>
        /// Set when ClosePopup has scheduled a close and cleared in OnPopupClosed, so repeated
        /// close requests schedule only one.
        /// </summary>
        private bool _closeQueued;
        #endregion
        #region Implementation
        /// <summary>
        /// Creates the outward-facing wrapper bound to this implementation and notifies it once
        /// before handing it out.
        /// </summary>
        internal override Layouts.ToolAction CreateExternalObject()
        {
            Layouts.ToolActionIconButton actionObj = new Layouts.ToolActionIconButton(this);
            actionObj.OnImplementation_PropertyChanged(string.Empty);
            return actionObj;
        }

        internal override Infragistics.Reveal.Controls.Toolbar.ToolActionType ToolActionType
        {
            get
            {
                return ToolActionType.IconButton;
            }
        }

        private bool _mouseIsOverPopup;
        /// <summary>
        /// A click on this button does not take keyboard focus for the action.
        /// </summary>
        protected override bool TakesFocusOnClick => false;
        protected NativeUIPopup Tooltip => _tooltip;

        private NativeUIPopup _tooltip;
        private TooltipTextPresenter _tooltipPresenter;
        private DelayManager _delayManager;

        /// <summary>
        /// Becomes true as soon as ConfigureTooltipOverride assigns a presenter, which can happen
        /// before the presenter's Init callback has added it to the popup. OpenSubMenu and
        /// CloseSubmenu use it to decide whether to act now or defer.
        /// </summary>
        protected virtual bool TooltipPresenterReady => _tooltipPresenter != null;

        #region Public Properties
        #region TooltipDelay
        /// <summary>
        /// Gets/Sets the tooltip delay for this IconButton.
        /// </summary>
        /// <remarks>
        /// If TooltipDelay is -1, the <see cref="ActualDropdownDelay"/> for the Owner will be used.  Otherwise, this property overrides that value.
        /// </remarks>
        public int TooltipDelay
        {
            get { return this._tooltipDelay; }
            set
            {
                // The setter does not raise a property change or recompute ActualTooltipDelay, so
                // the new value takes effect in UpdateThemeOverride or through a TooltipDelay
                // property update.
                this._tooltipDelay = value;
                
            }
        }
        #endregion //TooltipDelay

        #region ActualTooltipDelay
        /// <summary>
        /// Gets the actual tooltip delay for this IconButton.
        /// </summary>
        public int ActualTooltipDelay
        {
            get { return this._actualTooltipDelay; }
            private set
            {
                int oldValue = this._actualTooltipDelay;
                this._actualTooltipDelay = value;

                // The notification is raised only when the value actually changes.
                if (oldValue != this._actualTooltipDelay)
                    this.OnPropertyChanged(ActualTooltipDelayPropertyName, oldValue, value);
            }
        }
        #endregion //ActualTooltipDelay

        #region ContentPaddingLeft

        /// <summary>
        /// Gets/sets the left padding of the IconButton's inner content.
        /// </summary>
        /// <remarks>
        /// This property can be used to place additional padding to the left of the IconButton's icon.
        /// </remarks>
        /// <seealso cref="ActualContentPaddingLeft"/>
        /// <seealso cref="ContentPaddingTop"/>
        /// <seealso cref="ContentPaddingRight"/>
        /// <seealso cref="ContentPaddingBottom"/>
        public double ContentPaddingLeft
        {
            get { return this._contentPaddingLeft; }
            set
            {
                double oldValue = this._contentPaddingLeft;
                this._contentPaddingLeft = value;

                if (oldValue != this._contentPaddingLeft)
                    this.OnPropertyChanged(ContentPaddingLeftPropertyName, oldValue, this._contentPaddingLeft);
            }
        }

        /// <summary>
        /// Gets the left content padding of the IconButton.
        /// </summary>
        /// <seealso cref="ContentPaddingLeft"/>
        public double ActualContentPaddingLeft
        {
            get { return this._actualContentPaddingLeft; }
            protected set
            {
                double oldValue = this._actualContentPaddingLeft;
                this._actualContentPaddingLeft = value;

                if (oldValue != this._actualContentPaddingLeft)
                    this.OnPropertyChanged(ActualContentPaddingLeftPropertyName, oldValue, this._actualContentPaddingLeft);
            }
        }

        #endregion //ContentPaddingLeft

        #region ContentPaddingTop

        /// <summary>
        /// Gets/sets the top padding of the IconButton's inner content.
        /// </summary>
        /// <remarks>
        /// This property can be used to place additional padding above the IconButton's icon.
        /// </remarks>
        /// <seealso cref="ActualContentPaddingTop"/>
        /// <seealso cref="ContentPaddingLeft"/>
        /// <seealso cref="ContentPaddingRight"/>
        /// <seealso cref="ContentPaddingBottom"/>
        public double ContentPaddingTop
        {
            get { return this._contentPaddingTop; }
            set
            {
                double oldValue = this._contentPaddingTop;
                this._contentPaddingTop = value;

                if (oldValue != this._contentPaddingTop)
                    this.OnPropertyChanged(ContentPaddingTopPropertyName, oldValue, this._contentPaddingTop);
            }
        }

        /// <summary>
        /// Gets the top content padding of the IconButton.
        /// </summary>
        /// <seealso cref="ContentPaddingTop"/>
        public double ActualContentPaddingTop
        {
            get { return this._actualContentPaddingTop; }
            protected set
            {
                double oldValue = this._actualContentPaddingTop;
                this._actualContentPaddingTop = value;

                if (oldValue != this._actualContentPaddingTop)
                    this.OnPropertyChanged(ActualContentPaddingTopPropertyName, oldValue, this._actualContentPaddingTop);
            }
        }
        #endregion //ContentPaddingTop

        #region ContentPaddingRight

        /// <summary>
        /// Gets/sets the right padding of the IconButton's inner content.
        /// </summary>
        /// <remarks>
        /// This property can be used to place additional padding to the right of the IconButton's icon.
        /// </remarks>
        /// <seealso cref="ActualContentPaddingRight"/>
        /// <seealso cref="ContentPaddingTop"/>
        /// <seealso cref="ContentPaddingLeft"/>
        /// <seealso cref="ContentPaddingBottom"/>
        public double ContentPaddingRight
        {
            get { return this._contentPaddingRight; }
            set
            {
                double oldValue = this._contentPaddingRight;
                this._contentPaddingRight = value;

                if (oldValue != this._contentPaddingRight)
                    this.OnPropertyChanged(ContentPaddingRightPropertyName, oldValue, this._contentPaddingRight);
            }
        }

        /// <summary>
        /// Gets the right content padding of the IconButton.
        /// </summary>
        /// <seealso cref="ContentPaddingRight"/>
        public double ActualContentPaddingRight
        {
            get { return this._actualContentPaddingRight; }
            protected set
            {
                double oldValue = this._actualContentPaddingRight;
                this._actualContentPaddingRight = value;

                if (oldValue != this._actualContentPaddingRight)
                    this.OnPropertyChanged(ActualContentPaddingRightPropertyName, oldValue, this._actualContentPaddingRight);
            }
        }
        #endregion //ContentPaddingRight

        #region ContentPaddingBottom

        /// <summary>
        /// Gets/sets the bottom padding of the IconButton's inner content.
        /// </summary>
        /// <remarks>
        /// This property can be used to place additional padding below the IconButton's icon.
        /// </remarks>
        /// <seealso cref="ActualContentPaddingBottom"/>
        /// <seealso cref="ContentPaddingLeft"/>
        /// <seealso cref="ContentPaddingRight"/>
        /// <seealso cref="ContentPaddingTop"/>
        public double ContentPaddingBottom
        {
            get { return this._contentPaddingBottom; }
            set
            {
                double oldValue = this._contentPaddingBottom;
                this._contentPaddingBottom = value;

                if (oldValue != this._contentPaddingBottom)
                    this.OnPropertyChanged(ContentPaddingBottomPropertyName, oldValue, this._contentPaddingBottom);
            }
        }

        /// <summary>
        /// Gets the bottom content padding of the IconButton.
        /// </summary>
        /// <seealso cref="ContentPaddingBottom"/>
        public double ActualContentPaddingBottom
        {
            get { return this._actualContentPaddingBottom; }
            protected set
            {
                double oldValue = this._actualContentPaddingBottom;
                this._actualContentPaddingBottom = value;

                if (oldValue != this._actualContentPaddingBottom)
                    this.OnPropertyChanged(ActualContentPaddingBottomPropertyName, oldValue, this._actualContentPaddingBottom);
            }
        }
        #endregion //ContentPaddingBottom
        #endregion //Public Properties
        /// <summary>
        /// The delay manager runs every deferred open and close. PropertyUpdatedOverride later
        /// gives it this action's ExecutionContext.
        /// </summary>
        public ToolActionIconButton()
        {
            _delayManager = new DelayManager();
        }

        /// <summary>
        /// Removing the listeners and clearing the flag lets a later UpdateTooltip with a new popup
        /// add them again without duplicates.
        /// </summary>
        public override void CleanUp()
        {
            base.CleanUp();
            NativeUIWindow.RemoveEventListener(NativeUIBuiltInEvents.SizeChanged, OnWindowSizeChanged);
            NativeUIWindow.RemoveEventListener(NativeUIBuiltInEvents.MouseDown, OnWindowMouseDown);
            _hookedSizeChange = false;
        }

        /// <summary>
        /// The detail names this action by Id and type; OnIconButtonClicked passes isModified true
        /// when the action has no submenu.
        /// </summary>
        internal override ToolActionEventDetail GetDetail(bool isModified)
        {
            return new ToolActionEventDetail() { ActionId = this.Id, ActionType = ToolActionType, IsModified = isModified };
        }

        /// <summary>
        /// The span is a fixed 36 units converted by DeviceUtils.ToPixelUnits, plus the left and
        /// right content padding when set. With ActualContentPaddingLeft 4 and right NaN, the
        /// result is ToPixelUnits(36) + 4; the paddings are added without that conversion.
        /// </summary>
        internal override double GetDesiredIconSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            double additionalSpace = 0;
            if (!Double.IsNaN(ActualContentPaddingLeft))
                additionalSpace += ActualContentPaddingLeft;
            if (!Double.IsNaN(ActualContentPaddingRight))
                additionalSpace += ActualContentPaddingRight;
            return DeviceUtils.ToPixelUnits(36d) + additionalSpace;
        }

        /// <summary>
        /// This action lays out no label column (UpdateButton removes columns 1 and 2), so it
        /// reports NaN instead of a width.
        /// </summary>
        internal override double GetDesiredLabelSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            return Double.NaN;
        }

        /// <summary>
        /// No content is built here; the button and popup are made in OnUpdatingRowOverride, so
        /// this only signals readiness at once.
        /// </summary>
        protected override void EnsureContent(NativeUIContent content, NativeUIGrid panel, ToolActionMeasurementContext context, Action ready)
        {
            if (ready != null)
                ready();
        }

        protected override void ClearEventHandlers(NativeUIContent content)
        {
            base.ClearEventHandlers(content);
        }

        /// <summary>
        /// Requires button.Content to be a NativeUIIcon, as the cast below shows.
        /// contentIsDifferent is true only for freshly created components: then the grid is reduced
        /// to one column and the button is placed and styled once. Padding, icon appearance and
        /// handlers are reapplied on every update.
        /// </summary>
        private void UpdateButton(NativeUIContent content, NativeUIGrid panel, NativeUIButton button, ToolActionMeasurementContext context, bool contentIsDifferent)
        {
            NativeUIIcon icon = (NativeUIIcon)button.Content;

            if (contentIsDifferent)
            {
                // Column 2 is removed before column 1 so that removing the first does not shift
                // the index of the second.
                panel.RemoveColumnDefinition(2);
                panel.RemoveColumnDefinition(1);

                // The button goes in only into an empty panel; UpdateTooltip adds the popup
                // afterwards as the second child, which the reuse path reads back by index.
                if (panel.ChildrenCount == 0)
                    panel.AddChild(button);

                panel.SetRow(button, 0);
                panel.SetColumn(button, 0);
                button.DesiredDisplayDensity = NativeUIDisplayDensity.Low;
                button.DisplayType = NativeUIButtonDisplayType.Flat;
                button.DisableRipple = true;
                button.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Center;
            }
            panel.PlaceContent = NativeUIPlaceContent.AboveSiblings;
            panel.IsFocusable = false;
            panel.Padding =
                new Thickness(ActualPaddingLeft, ActualPaddingTop,
                    ActualPaddingRight, ActualPaddingBottom);
            // Actual content paddings can be NaN when unset, and they are passed to the Thickness
            // as they are.
            button.ContentPadding =
                new Thickness(
                    ActualContentPaddingLeft, ActualContentPaddingTop, ActualContentPaddingRight,
                    ActualContentPaddingBottom);
            icon.IconName = IconName;
            icon.CollectionName = IconCollectionName;
            icon.ViewBoxLeft = IconViewBoxLeft;
            icon.ViewBoxTop = IconViewBoxTop;
            icon.ViewBoxWidth = IconViewBoxWidth;
            icon.ViewBoxHeight = IconViewBoxHeight;
            icon.Fill = ActualIconFill;
            icon.FillColors = IconFillColors;
            icon.Stroke = ActualIconStroke;
            icon.StrokeColors = IconStrokeColors;
            icon.StrokeWidth = IconStrokeWidth;
            icon.Width = DeviceUtils.ToPixelUnits(ActualIconWidth);
            icon.Height = DeviceUtils.ToPixelUnits(ActualIconHeight);
            button.BaseTheme = BaseTheme;
            button.Clicked = OnIconButtonClicked;
            button.MouseEnter = OnIconButtonMouseEnter;
            button.MouseLeave = OnIconButtonMouseLeave;
            button.LostFocus = OnIconButtonLostFocus;
            // Handlers are detached from the previous button so that a button now serving another
            // row stops calling back into this action.
            if (_iconButton != button)
            {
                if (_iconButton != null)
                {
                    _iconButton.Clicked = null;
                    _iconButton.MouseEnter = null;
                    _iconButton.MouseLeave = null;
                    _iconButton.LostFocus = null;
                }
                _iconButton = button;
            }
            if (_mainIcon != icon)
                _mainIcon = icon;
        }

        /// <summary>
        /// Binds the popup to this action. When the popup is new, it detaches the old popup's
        /// handlers, applies the owner's tooltip styling, adds the popup as the panel's second
        /// child and hooks the window listeners once. The handlers are reassigned on every call,
        /// which is harmless because each is a plain assignment.
        /// </summary>
        protected void UpdateTooltip(NativeUIGrid panel, NativeUIPopup popup)
        {
            if (_tooltip != popup)
            {
                if (_tooltip != null)
                {
                    _tooltip.MouseEnter = null;
                    _tooltip.MouseLeave = null;
                    _tooltip.GotFocus = null;
                    _tooltip.LostFocus = null;
                    _tooltip.Closed = null;
                }
                _tooltip = popup;
                _tooltip.CornerRadius = Owner.ActualToolTipCornerRadius;
                _tooltip.AnimationType = NativeUIPopupAnimationType.Fade;
                _tooltip.IsFocusable = true;
                _tooltip.AnimationDuration = 100;
                _tooltip.DisableHitTestDuringAnimation = true;
                _tooltip.Elevation = (int) Owner.ActualToolTipElevation;
                _tooltip.IsPointerEnabled = true;
                // The panel holds the button and then the popup; the count check keeps a reused
                // popup from being added twice.
                if (panel.ChildrenCount != 2)
                    panel.AddChild(_tooltip);
                if (!_hookedSizeChange)
                {
                    NativeUIWindow.AddEventListener(NativeUIBuiltInEvents.SizeChanged, OnWindowSizeChanged, Owner.View.Container);
                    NativeUIWindow.AddEventListener(NativeUIBuiltInEvents.MouseDown, OnWindowMouseDown, Owner.View.Container);
                    _hookedSizeChange = true;
                }
            }
            
            _tooltip.MouseEnter = OnPopupMouseEnter;
            _tooltip.MouseLeave = OnPopupMouseLeave;
            _tooltip.GotFocus = OnPopupGotFocus;
            _tooltip.LostFocus = OnPopupLostFocus;
            _tooltip.Closed = OnPopupClosed;

            // An empty popup has no presenter yet, so configuration must run again before the
            // popup can be opened.
            if (_tooltip.ChildrenCount == 0)
            {
                _tooltipConfigured = false;
                
            }
            // The popup accepts pointer input only when there is a submenu to interact with; a
            // plain title tooltip lets input through.
            if (Actions.Count > 0)
                _tooltip.IsHitTestVisible = true;
            else
                _tooltip.IsHitTestVisible = false;
            // An open requested before the popup existed is carried out now that it is here.
            if (_needsOpen && !_tooltipConfigured)
                ConfigureTooltip();
        }

        /// <summary>
        /// The flag is set only after the override returns, so an OpenPopup running while
        /// configuration is unfinished goes back through configuration instead of showing an empty
        /// popup.
        /// </summary>
        protected void ConfigureTooltip()
        {
            ConfigureTooltipOverride(_needsOpen, _pinPopup);
            _tooltipConfigured = true;
        }

        /// <summary>
        /// Builds the presenter for an empty popup, or reuses the one stored in the Tag of the
        /// popup's first child. If an open was requested, it schedules OpenPopup 100 ms later with
        /// the given pin state. Styling and text are set at once on the presenter, even when Init
        /// has not yet added its root to the popup.
        /// </summary>
        protected virtual void ConfigureTooltipOverride(bool needsOpen, bool pinnedOpen)
        {
            if (_tooltip.ChildrenCount == 0)
            {

                _tooltipPresenter = new TooltipTextPresenter(Owner.View.GetUIContext());
                // Init completes through this callback. The root is added to the popup and any
                // open is scheduled only from inside it.
                _tooltipPresenter.Init(()=>
                {
                    _tooltip.AddChild(_tooltipPresenter.Root);
                    if (needsOpen)
                    {
                        //Delaying to let content elements be configured.
                        ExecutionContext.ExecuteDelayed(() =>
                        {
                            OpenPopup(pinnedOpen);
                        }, 100);
                    }
                });
            }
            else
            {
                // A reused popup's first child carries the presenter in its Tag, so the same
                // presenter instance is picked up again.
                _tooltipPresenter = (TooltipTextPresenter)_tooltip.GetChildAt(0).Tag;
                if (needsOpen)
                {
                    ExecutionContext.ExecuteDelayed(() =>
                    {
                        OpenPopup(pinnedOpen);
                    }, 100);
                }
            }
            _tooltipPresenter.FontInfo = Owner.ActualCellTextStyle;
            _tooltipPresenter.Background = Owner.ActualToolTipBackgroundColor;
            _tooltipPresenter.TextColor = Owner.ActualToolTipTextColor;
            _tooltipPresenter.Text = Title;
            // The popup's pointer uses the presenter background so the arrow matches the bubble.
            _tooltip.PointerBackground = _tooltipPresenter.Background;
               
        }

        /// <summary>
        /// Called after the popup is shown; subclasses can react to its new size.
        /// </summary>
        protected virtual void NotifyTooltipSizeChanged() { }

        /// <summary>
        /// Called from OnPopupClosed, after the open and queued flags are cleared.
        /// </summary>
        protected virtual void NotifyTooltipReset() { }

        /// <summary>
        /// Reapplies the owner's tooltip colors, corner radius and elevation to an already built
        /// presenter and popup. Until a presenter exists there is nothing to restyle, and
        /// ConfigureTooltipOverride applies current values when it builds one.
        /// </summary>
        protected virtual void NotifyTooltipThemeChanged()
        {
            if (_tooltipPresenter != null)
            {
                _tooltip.PointerBackground = Owner.ActualToolTipBackgroundColor;
                _tooltipPresenter.Background = Owner.ActualToolTipBackgroundColor;
                _tooltipPresenter.TextColor = Owner.ActualToolTipTextColor;
                _tooltip.CornerRadius = Owner.ActualToolTipCornerRadius;
                _tooltip.Elevation = (int) Owner.ActualToolTipElevation;
            }
        }

        /// <summary>
        /// OpenPopup uses this size to pick a side; without a presenter it returns Size.Empty.
        /// </summary>
        protected virtual Size GetDesiredToolTipSize()
        {
            if (_tooltipPresenter != null)
                return _tooltipPresenter.GetDesiredSize();
            return Size.Empty;
        }

        /// <summary>
        /// Passes the button's current bounds to the popup so it can reposition around them after
        /// the window resizes.
        /// </summary>
        private void OnWindowSizeChanged(object args)
        {
            if (_iconButton != null)
            {
                Rect bounds = _iconButton.GetBoundingRect();
                this._tooltip.NotifyExclusionRectChanged(bounds);
            }
        }

        /// <summary>
        /// Dismisses an open popup when the mouse goes down anywhere outside both the popup and the
        /// button. Presses on the button are left to OnIconButtonClicked, which toggles the popup
        /// itself.
        /// </summary>
        private void OnWindowMouseDown(object args)
        {
            NativeUIMouseEventArgs mouseArgs = (NativeUIMouseEventArgs)args;

            if (_tooltipOpen &&
                !_tooltip.Contains(mouseArgs.OriginalSource) &&
                !_iconButton.Contains(mouseArgs.OriginalSource))
            {
                ClosePopup();
            }
        }

        /// <summary>
        /// Rows are recycled, so the row's content is checked against this action. New components
        /// are made when the row has no content, no tag, a tag of another action type, or an empty
        /// panel; otherwise the existing button (child 0) and popup (child 1) are rebound.
        /// </summary>
        internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {    
            // Updates arriving while creation is pending are dropped; the creation callback
            // applies the latest state when it completes.
            if (_waitingForComponents)
                return;

            NativeUIContent content = args.InternalContent;

            if (content.Content == null || content.Tag == null || (ToolActionType)content.Tag != ToolActionType || panel.ChildrenCount == 0)
            {
                _waitingForComponents = true;
                // Components arrive in the order requested, so objs[0] is the button and objs[1]
                // the popup, matching the casts in the callback.
                NativeUIComponent.CreateComponents(Owner.View.GetUIContext(),
                    new NativeUIComponentBuiltInType[] { NativeUIComponentBuiltInType.Button, NativeUIComponentBuiltInType.Popup },
                    new NativeUIElementFactoryFlavor[] { GetFlavor(NativeUIComponentBuiltInType.Button), GetFlavor(NativeUIComponentBuiltInType.Popup) },
                        (objs) =>
                        {
                            UpdateButton(content, panel, (NativeUIButton)objs[0], context, true);
                            UpdateTooltip(panel, (NativeUIPopup)objs[1]);
                            _waitingForComponents = false;
                        });
                // The tag is set right after creation is requested, so a later update for this row
                // sees the matching type and takes the reuse path.
                content.Tag = ToolActionType;
            }
            else
            {
                NativeUIButton button = (NativeUIButton)panel.GetChildAt(0);
                NativeUIPopup popup = (NativeUIPopup)panel.GetChildAt(1);
                UpdateButton(content, panel, button, context, false);
                UpdateTooltip(panel, popup);
            }
        }

        /// <summary>
        /// Resolves the actual values. Fluent and Ultra themes default the side padding to 0, and
        /// other themes default it to ToPixelUnits(4); an explicit PaddingLeft or PaddingRight wins
        /// in both cases. It then pushes theme colors to the live button, icon and tooltip.
        /// </summary>
        protected override void UpdateThemeOverride()
        {
            base.UpdateThemeOverride();
            switch(BaseTheme)
            {
                case BaseControlTheme.FluentLight:
                case BaseControlTheme.FluentDark:
                case BaseControlTheme.UltraLight:
                case BaseControlTheme.UltraDark:
                    ActualPaddingLeft = !Double.IsNaN(PaddingLeft) ? PaddingLeft : 0d;
                    ActualPaddingRight = !Double.IsNaN(PaddingRight) ? PaddingRight : 0d;
                    break;
                default:
                    ActualPaddingLeft = !Double.IsNaN(PaddingLeft) ? PaddingLeft : DeviceUtils.ToPixelUnits(4);
                    ActualPaddingRight = !Double.IsNaN(PaddingRight) ? PaddingRight : DeviceUtils.ToPixelUnits(4);
                    break;
            }

            // Example: TooltipDelay -1 with Owner.ActualDropdownDelay 300 gives 300; TooltipDelay
            // 800 gives 800 whatever the owner has.
            ActualTooltipDelay = this.TooltipDelay != -1 ? this.TooltipDelay : Owner.ActualDropdownDelay;

            // Each conditional yields the set value or NaN, so an unset padding stays NaN and
            // GetDesiredIconSpan ignores that side.
            ActualContentPaddingLeft = !Double.IsNaN(this.ContentPaddingLeft) ? this.ContentPaddingLeft : Double.NaN;
            ActualContentPaddingRight = !Double.IsNaN(this.ContentPaddingRight) ? this.ContentPaddingRight : Double.NaN;
            ActualContentPaddingTop = !Double.IsNaN(this.ContentPaddingTop) ? this.ContentPaddingTop : Double.NaN;
            ActualContentPaddingBottom = !Double.IsNaN(this.ContentPaddingBottom) ? this.ContentPaddingBottom : Double.NaN;
            if (_iconButton != null)
            {
                _iconButton.BaseTheme = BaseTheme;
                if (_iconButton is NativeUIIconButton)
                {
                    ((NativeUIIconButton)_iconButton).Fill = ActualTextColor;
                    ((NativeUIIconButton)_iconButton).Stroke = ActualTextColor;

                }
            }
            if (_mainIcon != null)
            {
                _mainIcon.Fill = ActualIconFill;
                _mainIcon.Stroke = ActualIconStroke;
                _mainIcon.FillColors = IconFillColors;
                _mainIcon.StrokeColors = IconStrokeColors;
            }
            NotifyTooltipThemeChanged();
        }

        /// <summary>
        /// Only the icon identity is pushed here; the other icon properties are applied in
        /// UpdateButton and PropertyUpdatedOverride.
        /// </summary>
        protected override void OnIconChanged()
        {
            if (_mainIcon != null)
            {
                _mainIcon.IconName = IconName;
                _mainIcon.CollectionName = IconCollectionName;
            }
        }

        /// <summary>
        /// Only an action with child Actions has a submenu to open. When the popup or presenter is
        /// not ready, the open is recorded as pinned and carried out once configuration finishes.
        /// _pinPopup is set after OpenPopup because OpenPopup() resets it to its default false.
        /// </summary>
        public override void OpenSubMenu()
        {
            if (this.Actions.Count > 0)
            {
                if (_tooltip == null || !this.TooltipPresenterReady)
                {
                    this._needsOpen = true;
                    this._pinPopup = true;
                    // If the popup exists but has not been configured, configuration starts now
                    // and schedules the open; otherwise UpdateTooltip does it when the popup
                    // arrives.
                    if (_tooltip != null && !_tooltipConfigured)
                        ConfigureTooltip();
                    return;
                }
                OpenPopup();
                _pinPopup = true;
            }
        }

        /// <summary>
        /// When nothing is ready yet, closing means cancelling a recorded open request, because no
        /// popup can be showing.
        /// </summary>
        public override void CloseSubmenu()
        {
            if (this.Actions.Count > 0)
            {
                if (_tooltip == null || !this.TooltipPresenterReady)
                {
                    this._needsOpen = false;
                    return;
                }
                ClosePopup();
            }
        }

        /// <summary>
        /// If the popup is not configured, this records the request and returns; configuration
        /// later schedules this method again. Otherwise it closes the owner's other submenus,
        /// leaves when there is neither a submenu nor a title, and shows the popup beside the
        /// button. In both orientations, the popup goes to the preferred side (below or right)
        /// unless it would overflow the window there and fits on the opposite side.
        /// </summary>
        protected virtual void OpenPopup(bool pinOpen = false)
        {
            if (!_tooltipConfigured)
            {
                _needsOpen = true;
                _pinPopup = pinOpen;
                ConfigureTooltip();
                return;
            }
            if (!_tooltipOpen)
            {
                Owner.CloseSubmenus();
                // Returning here skips the pin and pending-open updates at the end of the method.
                if (Actions.Count == 0 && string.IsNullOrEmpty(Title))
                    return;
                Rect bounds = this._iconButton.GetBoundingRect();
                Rect exclusionRect = new Rect(bounds.Left, bounds.Top, bounds.Width, bounds.Height);

                if (Owner.Orientation == ToolPanelOrientation.Horizontal)
                {
                    double windowHeight =  NativeUIWindow.GetHeight(Owner.View.Container);

                    Size size = GetDesiredToolTipSize();
                    size.Height = size.Height + this._tooltip.PointerSize;
                    // Example: window height 600, button Top 520 and Bottom 560, tooltip height 50
                    // plus pointer 10 gives 60. 560 + 60 = 620 exceeds 600, and 520 - 60 = 460 is
                    // not negative, so the popup opens above. With Top 40, 40 - 60 < 0 and it
                    // opens below regardless.
                    if (bounds.Bottom + size.Height > windowHeight)
                    {
                        // not enough room bellow, check if there is room above
                        if (bounds.Top - size.Height < 0)
                        {
                            // just put below
                            this._tooltip.ShowRelativeToExclusionRect(exclusionRect, NativeUIPopupDirection.Below, NativeUIPopupAlignment.DefaultCenterOrMiddle);
                        }
                        else
                        {
                            // Above please
                            this._tooltip.ShowRelativeToExclusionRect(exclusionRect, NativeUIPopupDirection.Above, NativeUIPopupAlignment.DefaultCenterOrMiddle);
                        }

                    }
                    else
                    {
                        this._tooltip.ShowRelativeToExclusionRect(exclusionRect, NativeUIPopupDirection.Below, NativeUIPopupAlignment.DefaultCenterOrMiddle);
                    }
                }
                else
                {

                    double windowWidth = NativeUIWindow.GetWidth(Owner.View.Container);

                    Size size = GetDesiredToolTipSize();
                    size.Width = size.Width + this._tooltip.PointerSize;
                    // Same test on the horizontal axis: it opens to the right unless Right plus
                    // width exceeds the window width while Left minus width is still not negative,
                    // in which case it opens to the left.
                    if (bounds.Right + size.Width > windowWidth)
                    {
                        // not enough room to right, check if there is room to left
                        if (bounds.Left - size.Width < 0)
                        {
                            // just put to the right
                            this._tooltip.ShowRelativeToExclusionRect(exclusionRect, NativeUIPopupDirection.Right, NativeUIPopupAlignment.DefaultCenterOrMiddle);
                        }
                        else
                        {
                            // Left please
                            this._tooltip.ShowRelativeToExclusionRect(exclusionRect, NativeUIPopupDirection.Left, NativeUIPopupAlignment.DefaultCenterOrMiddle);
                        }

                    }
                    else
                    {
                        this._tooltip.ShowRelativeToExclusionRect(exclusionRect, NativeUIPopupDirection.Right, NativeUIPopupAlignment.DefaultCenterOrMiddle);
                    }
                }
                this._tooltipOpen = true;
                NotifyTooltipSizeChanged();
            }
            // These run even when the popup was already open, so a click or OpenSubMenu can pin a
            // popup that hover opened.
            _pinPopup = pinOpen;
            _needsOpen = false;
        }

        /// <summary>
        /// Closing is asynchronous: the popup is closed and unpinned 100 ms later, and _tooltipOpen
        /// stays true until OnPopupClosed. _closeQueued keeps repeated calls in that window from
        /// scheduling more closes; this delay's handle is not stored, so re-entering the button
        /// does not cancel it.
        /// </summary>
        protected void ClosePopup()
        {
            if (_tooltipOpen && !_closeQueued)
            {
                _delayManager.Start(() =>
                {
                    this._tooltip.Close();
                    this._pinPopup = false;
                }, 100);
                _closeQueued = true;
            }
        }

        /// <summary>
        /// Timer callback for the hover open. Clearing the handle afterwards stops a later mouse
        /// leave from cancelling a timer that has already fired.
        /// </summary>
        private void OnOpenPopup()
        {
            OpenPopup();
            _openPopupID = -1;
        }

        /// <summary>
        /// Timer callback for a leave-triggered close. It adds ClosePopup's own 100 ms, so about
        /// 150 ms pass between leaving and closing.
        /// </summary>
        private void OnClosePopup()
        {
            ClosePopup();
            _closePopupID = -1;
        }

        /// <summary>
        /// Entering the button cancels a close pending from a recent leave, so moving between
        /// button and popup keeps the popup open. If the popup is closed, it schedules an open
        /// after ActualTooltipDelay.
        /// </summary>
        protected void OnIconButtonMouseEnter(object sender, NativeUIMouseEventArgs args)
        {
            _mouseIsOver = true;
            if (_closePopupID != -1)
            {
                _delayManager.Cancel(_closePopupID);
                _closePopupID = -1;
            }
            if (!_tooltipOpen)
            {
                // && binds tighter than ||. Example: 2 Actions with Owner.ShowOnHover false
                // returns, because the submenu then opens only by click; 0 Actions with an empty
                // Title returns, because there is nothing to show; 0 Actions with Title "Save"
                // schedules the delayed open.
                if (Actions.Count > 0 && !Owner.ShowOnHover ||
                    Actions.Count == 0 && string.IsNullOrEmpty(Title))
                    return;
 
                _openPopupID = _delayManager.Start(OnOpenPopup, this.ActualTooltipDelay);
            }
        }

        /// <summary>
        /// Leaving cancels a pending hover open. An open, unpinned popup gets a 50 ms grace period
        /// before closing, which the popup's mouse enter can cancel.
        /// </summary>
        protected void OnIconButtonMouseLeave(object sender, NativeUIMouseEventArgs args)
        {
            if (_openPopupID != -1)
            {
                _delayManager.Cancel(_openPopupID);
                _openPopupID = -1;
            }
            if (_tooltipOpen && !_pinPopup)
            {
                _closePopupID = _delayManager.Start(OnClosePopup, 50);
            }
            _mouseIsOver = false;
        }

        /// <summary>
        /// With child Actions a click toggles the popup: any pending hover open is cancelled and
        /// the popup opens pinned, or an open popup is closed. Without child Actions the click
        /// performs the action itself and reports a modified detail.
        /// </summary>
        protected void OnIconButtonClicked(object sender, NativeUIButtonClickedEventArgs args)
        {
            if (this.Actions.Count > 0)
            {
                if (!_tooltipOpen)
                {
                    if (_openPopupID != -1)
                    {
                        _delayManager.Cancel(_openPopupID);
                        _openPopupID = -1;
                    }
                    OpenPopup(true);
                }
                else
                {
                    ClosePopup();

                }
            }
            else
            {
                OnToolActionPerformed(GetDetail(true), this);
            }
        }

        /// <summary>
        /// Reaching the popup cancels the close scheduled when the pointer left the button.
        /// </summary>
        private void OnPopupMouseEnter(object sender, NativeUIMouseEventArgs args)
        {
            _mouseIsOverPopup = true;
            if (_closePopupID != -1)
            {
                _delayManager.Cancel(_closePopupID);
                _closePopupID = -1;
            }
        }

        /// <summary>
        /// Leaving an unpinned popup schedules the same 50 ms close as leaving the button; a pinned
        /// popup stays until it is dismissed.
        /// </summary>
        private void OnPopupMouseLeave(object sender, NativeUIMouseEventArgs args)
        {
            if (!_pinPopup)
            {
                _closePopupID = _delayManager.Start(OnClosePopup, 50);
            }
            _mouseIsOverPopup = false;
        }

        /// <summary>
        /// Focus inside the popup pins it, so moving the pointer away does not close it while it is
        /// being used.
        /// </summary>
        private void OnPopupGotFocus(object sender, NativeUIFocusEventArgs args)
        {
            _pinPopup = true;
        }

        /// <summary>
        /// Closes the popup only when focus moves outside both the popup and the button; ClosePopup
        /// itself ignores the call if the popup is not open.
        /// </summary>
        private void OnPopupLostFocus(object sender, NativeUIFocusEventArgs args)
        {
            if (!_tooltip.Contains(args.Target) &&
                !_iconButton.Contains(args.Target))
            {
                ClosePopup();
            }
        }

        /// <summary>
        /// This is the single place that clears the open and queued flags, after the popup has
        /// really closed, whatever triggered the close.
        /// </summary>
        private void OnPopupClosed(object sender, NativeUIPopupClosedEventArgs args)
        {
            _tooltipOpen = false;
            _closeQueued = false;
            NotifyTooltipReset();
        }

        /// <summary>
        /// Mirrors OnPopupLostFocus for the button: focus moving to the popup or staying in the
        /// button keeps the popup open.
        /// </summary>
        protected void OnIconButtonLostFocus(object sender, NativeUIFocusEventArgs args)
        {
            if (_tooltipOpen &&
                !_tooltip.Contains(args.Target) &&
                !_iconButton.Contains(args.Target))
            {
                ClosePopup();

            }
        }

        /// <summary>
        /// Pushes changed properties to the live parts. The ExecutionContext is forwarded to the
        /// delay manager, the title to the presenter, and icon size and colors to the current icon.
        /// Each live-part update is skipped when that part has not been created yet.
        /// </summary>
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);
            switch (propertyName)
            {
                case ExecutionContextPropertyName:
                    _delayManager.ExecutionContext = this.ExecutionContext;
                    break;
                case TooltipDelayPropertyName:
                    // Same resolution as in UpdateThemeOverride: -1 falls back to the owner's
                    // dropdown delay.
                    this.ActualTooltipDelay = this.TooltipDelay != -1 ? this.TooltipDelay : Owner.ActualDropdownDelay;
                    break;
                case TitlePropertyName:
                    if (_tooltipPresenter != null)
                        _tooltipPresenter.Text = this.Title;
                    break;

                case ActualIconWidthPropertyName:
                case ActualIconHeightPropertyName:
                    if (_mainIcon != null)
                    {
                        _mainIcon.Width = DeviceUtils.ToPixelUnits(ActualIconWidth);
                        _mainIcon.Height = DeviceUtils.ToPixelUnits(ActualIconHeight);
                    }
                    break;
                case ActualIconFillPropertyName:
                case ActualIconStrokePropertyName:
                case IconFillColorsPropertyName:
                case IconStrokeColorsPropertyName:
                    if (_mainIcon != null)
                    {
                        _mainIcon.Fill = ActualIconFill;
                        _mainIcon.Stroke = ActualIconStroke;
                        _mainIcon.FillColors = IconFillColors;
                        _mainIcon.StrokeColors = IconStrokeColors;
                    }
                    break;
            }
        }

        /// <summary>
        /// Restores settings from the stored info. An IsMenuOpenOnStart request goes through
        /// OpenSubMenu, which records it as a pinned pending open when the popup does not exist
        /// yet.
        /// </summary>
        protected override void FromInfo()
        {
            base.FromInfo();
            ToolActionIconButtonInfo info = (ToolActionIconButtonInfo)this.Info;
            this.TooltipDelay = info.TooltipDelay;
            if (info.IsMenuOpenOnStart)
                OpenSubMenu();
        }
        #endregion //Implementation
    }
}
