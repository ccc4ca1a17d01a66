using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// This base class provides for most of the interaction event handling, as well as tooltip and popup functionality
    /// </summary>
    public class CPInteractionView : CPView
    {
        private int _borderWidth;
        private Color _borderColor;
        private bool _hasFocus;

        public static bool PendoAttributeEnabled = false;

        private PointExecutionBlock _mouseClickAction;

        private PointExecutionBlock _touchClickAction;

        /// <summary>
        /// When true, the single-click handler is held back until the double-click window closes
        /// without a second click.
        /// </summary>
        private bool _delayClickForDoubeClick;

        private PointExecutionBlock _doubleClickHandler;

        private CPTimer _doubleClickTimer;

        private ObjectBlock _selfClickBlock;

        private ObjectBlock _mouseSelfClickBlock;

        private Color _defaultBg;
        
        private CPView _highlightBackgroundView;

        private bool _isActuallyOver;

        private bool _isCurrentlyHovering;

        private bool _isMouseCurrentlyDown;

        private bool _selectedVal;

        private CPThemeColorSet _selectionColorSet;

        private bool _disableBackgroundHighlights;

        private ExecutionBlock _interactionChangedAction;

        private CPCursors _cursor;
        
        private string _toolTipText;

        private string _tooltipSubText;

        private string _richText;

        private CPTimer _tooltipTimer;

        private CPList _richTriggers;

        private CPThemeColorSet _toolTipColor;

        private System.Windows.Media.FontFamily _tooltipFont;

        private float _tooltipFontSize;

        /// <summary>
        /// When set, its non-null result is used as the tooltip view ahead of any text or rich
        /// tooltip.
        /// </summary>
        public ObjectExecutionBlock GetToolTipViewBlock;
        
        // The result of ShowTooltip is used as a key to ensure we don't show the tooltip more than once.
        private string _tooltipId;

        /// <summary>
        /// Create an instance with the specified context id, to resolve other resources that may
        /// be associated with a toast packet and image loader.
        /// </summary>
        public CPInteractionView(string contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Use to track some custom info per instance.
        /// </summary>
        public object StateInfo { get; set; }

        /// <summary>
        /// Used to track a custom value per instance
        /// </summary>
        public double StateValue { get; set; }

        /// <summary>
        /// The width of the focus border
        /// </summary>
        public int FocusBorderWidth
        {
            get {
                return CurrentTheme.BorderWidth2;
            }
        }

        /// <summary>
        /// Invoked when you get focus, don't call base if overriding in a subclass.
        /// </summary>
        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            // Guarded so repeated focus notifications do not overwrite the saved border with the
            // focus border.
            if (!_hasFocus)
            {
                _hasFocus = true;
                ApplyFocusStyling();
                TriggerSizeChanged();
            }
        }

        /// <summary>
        /// Invoked when you lost focus, don't call base if overriding in a subclass
        /// </summary>
        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            if (_hasFocus)
            {
                _hasFocus = false;
                ClearFocusStyling();
                TriggerSizeChanged();
            }
        }

        /// <summary>
        /// Applies the border style by default, but if background highlight is supported, we instead highlight the background
        /// </summary>
        protected virtual void ApplyFocusStyling()
        {
            // With a highlight view, focus is drawn as the pressed background by
            // UpdateInteractionStates instead of a border.
            if (_highlightBackgroundView != null && !DisableBackgroundHighlights)
            {
                UpdateInteractionStates(_isCurrentlyHovering, _isMouseCurrentlyDown);
            }
            else
            {
                // The current border is saved before the focus border replaces it, so
                // ClearFocusStyling can restore it.
                _borderColor = GetBorderColor();
                _borderWidth = GetBorderWidth();
                SetBorderWidth(FocusBorderWidth);
                SetBorderColor(CurrentTheme.AccentColor.Native);
            }
        }

        /// <summary>
        /// Clears the focus styling by default, but if background highlight is supported, we reset the background
        /// </summary>
        protected virtual void ClearFocusStyling()
        {
            if (_highlightBackgroundView != null  && !DisableBackgroundHighlights)
            {
                UpdateInteractionStates(_isCurrentlyHovering, _isMouseCurrentlyDown);
            }
            else
            {
                // This restores the values saved in ApplyFocusStyling; it relies on that branch
                // having run first for the same view state.
                SetBorderWidth(_borderWidth);
                SetBorderColor(_borderColor);
            }
        }

        /// <summary>
        /// Returns whether or not we are currently displaying focus
        /// </summary>
        public bool IsDisplayingFocus()
        {
            return _hasFocus;
        }

        /// <summary>
        /// Whether or not this is an alt click or not. This can occur during a touch+alt too...
        /// </summary>
        public virtual bool IsAltClick
        {
            get
            {
                // Alt click is reported from the Shift state during the click, not the Alt key.
                return IsShiftDownDuringClick;
            }
        }

        /// <summary>
        /// Whether or not you want to support pendo attributes (globally disabled by default)
        /// </summary>
        public bool SupportsAttributes { get; set; }

        protected virtual string PendoSuffix
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Adds an attribute for pendo if supported. Pendo must be enabled and the CPInteractionView supports attributes.
        /// </summary>
        public void AddPendoAttribute(string value)
        {
            if (PendoAttributeEnabled && SupportsAttributes)
            {
                // A null value adds nothing; a non-null suffix from the subclass is appended, for
                // example "save" plus "-toolbar" gives "save-toolbar".
                if (value != null) {
                    string suffix = PendoSuffix;
                    if (suffix != null) {
                        value = value + suffix;
                    }
                    AddAttribute("pendo-id", value);
                }
            }
        }

        /// <summary>
        /// Adds a handler for when the user clicks on a view.
        /// </summary>
        public void AddMouseClickHandler(PointExecutionBlock callback)
        {
            // This replaces any earlier handler rather than adding to it; the other Add*Handler
            // setters below behave the same.
            _mouseClickAction = callback;
        }

        /// <summary>
        /// Adds a handler for when the user clicks on a view - touch.
        /// </summary>
        public void AddTouchClickHandler(PointExecutionBlock callback)
        {
            _touchClickAction = callback;
        }

        protected override void HandleMouseClick(double x, double y)
        {
            base.HandleMouseClick(x, y);
            if (_mouseClickAction != null)
            {
                _mouseClickAction(x, y);
            }
            if (_mouseSelfClickBlock != null) {
                _mouseSelfClickBlock(this);
            }
        }

        protected override void HandleTouchClick(double x, double y)
        {
            base.HandleTouchClick(x, y);
            if (_touchClickAction != null)
            {
                _touchClickAction(x, y);
            }
        }

        /// <summary>
        /// Setup a double click handler. If shouldDelaySingleClick is true, the single click handler won't be called until
        /// the double click threshold has passed.
        /// </summary>
        public void AddDoubleClickHandler(bool shouldDelaySingleClick, PointExecutionBlock action)
        {
            _doubleClickHandler = action;
            SupportsDoubleClicks = true;
            // ClearDoubleClickHandler does not reset this flag, so it applies again if another
            // double-click handler is added later.
            _delayClickForDoubeClick = shouldDelaySingleClick;
        }

        /// <summary>
        /// Clears any double click handling
        /// </summary>
        public void ClearDoubleClickHandler()
        {
            _doubleClickHandler = null;
            SupportsDoubleClicks = false;
        }

        private void StopDoubleClickTimer()
        {
            if (_doubleClickTimer != null)
            {
                _doubleClickTimer.Stop();
                _doubleClickTimer = null;
            }
        }

        protected override void BeforeClick(double x, double y, bool isTouch)
        {
            UIUtility.Utility(ContextId).TrackActivity();
            // The first click starts a timer; a second click while it is running counts as a
            // double click.
            if (SupportsDoubleClicks) {
                // see if we're currently tracking singleclicks as doubles
                if (_doubleClickTimer != null) {
                    // The timer is stopped first so its expiry cannot also deliver the delayed
                    // single click.
                    StopDoubleClickTimer();
                    // this is a double click
                    if (isTouch) {
                        HandleTouchDoubleClick(x, y);
                    } else {
                        HandleMouseDoubleClick(x, y);
                    }
                    HandleDoubleClick(x, y);
                } else {
                    // 0.15 s is the double-click window when the single click is being held back.
                    double timer = 0.15;
                    if (!_delayClickForDoubeClick) {
                        // If this button doesn't delay the single clicks to test for doubles, we need
                        // a little extra time
                        timer = 0.3;
                        // Without the delay, the single click goes through now and the window
                        // widens to 0.3 s; a following second click still fires the double-click
                        // handlers too.
                        base.BeforeClick(x, y, isTouch);
                    }
                    _doubleClickTimer = new CPTimer(ContextId);
                    _doubleClickTimer.StartAndFireOnce(timer, delegate () {
                        // The coordinates of the first click are captured, so a delayed single
                        // click is reported where it started.
                        DoubleClickTimerExpired(x, y);
                    });
                }
            } else {
                base.BeforeClick(x, y, isTouch);
            }
        }

        private void DoubleClickTimerExpired(double x, double y)
        {
            StopDoubleClickTimer();
            // If the click was not delayed it already went through base.BeforeClick, so it must
            // not fire a second time here.
            if (_delayClickForDoubeClick) {
                HandleClick(x, y);
            }
        }

        protected virtual void HandleTouchDoubleClick(double x, double y)
        {
        }

        protected virtual void HandleMouseDoubleClick(double x, double y)
        {
            
        }

        protected virtual void HandleDoubleClick(double x, double y)
        {
            if (_doubleClickHandler != null) {
                _doubleClickHandler(x, y);
            }
        }

        public void AddSelfReferenceClickHandler(ObjectBlock selfClickBlock) {
            _selfClickBlock = selfClickBlock;
        }

        public void AddMouseSelfRefernceClickHandler(ObjectBlock mouseSelfClick) {
            _mouseSelfClickBlock = mouseSelfClick;
        }

        protected override void HandleClick(double x, double y)
        {
            // NOTE: Unlike the mobile version of UIKit, we don't support making buttons just labels
            // that don't get any focus
            CPFocusManager focusMgr = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();
            if (focusMgr != null)
            {
                // The clicked view becomes the active focus element before the click handlers run,
                // so handlers already see it focused.
                focusMgr.SetCurrentActiveElement(this, false);
            }
            base.HandleClick(x, y);
            if (_selfClickBlock != null)
            {
                _selfClickBlock(this);
            }
        }

        protected virtual bool SupportsHighlightBackgroundView
        {
            get
            {
                return false;
            }
        }

        protected void EnsureHighlightBGView()
        {
            // The view is detached from any old parent first so it is never added twice, for
            // example when ParentToHighlightBGView now returns a different view.
            if (_highlightBackgroundView != null)
            {
                CPViewBase oldParent = _highlightBackgroundView.GetParent();
                if (oldParent != null)
                {
                    oldParent.RemoveSubview(_highlightBackgroundView);
                }
                ParentToHighlightBGView.AddSubview(_highlightBackgroundView);
            }
        }

        /// <summary>
        /// Allows for changing the parent of the highlight background view.
        /// </summary>
        protected virtual CPViewBase ParentToHighlightBGView
        {
            get {
                return this;
            }
        }

        public override void SetBackgroundColor(Color color)
        {
            base.SetBackgroundColor(color);
            // The color is remembered as the resting color that ApplyRestColor brings back after
            // hover or press.
            _defaultBg = color;
            if (_highlightBackgroundView != null)
            {
                // The highlight view is kept the same color at rest, so it only becomes visible
                // when hover, press or selection colors are applied.
                _highlightBackgroundView.SetBackgroundColor(color);
            }
        }

        public override void Setup()
        {
            base.Setup();
            TooltipPosition = CPPopupPosition.Above;
            // Normally we give all interaction views a highlight backgroudn view, even if it is transparent for simplicity of code
            // However, certain places we don't want background interactions, namely the poor performing chart type buttons, since they
            // are drawn with CG and redrawn, and the background view being a native view can't be hidden when the chart view
            // is hidden.
            if (SupportsHighlightBackgroundView)
            {
                _highlightBackgroundView = new CPView(ContextId);
                // Copied onto the highlight view so clicks on it follow the same focus rule as
                // this view.
                _highlightBackgroundView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                AddHightlightBackgroundView(_highlightBackgroundView);
                // Re-applied so the new highlight view picks up the current background and
                // _defaultBg is set.
                SetBackgroundColor(GetBackgroundColor());
            }
            else
            {
                // Without a highlight view the background is set to the native form of color value
                // 0.
                SetBackgroundColor(ColorUtility.ConvertToNative(0));
            }
            IsFocusable = true;
            _cursor = CPCursors.Clickable;
            SetCursor(PreferredCursor);

        }

        /// <summary>
        /// Removes the hightlight background view used to support hover/pressed and focus highlights
        /// </summary>
        public void DisableHighlightBackgroundView()
        {
            if (_highlightBackgroundView != null)
            {
                _highlightBackgroundView.IsHidden = true;
                // The view is hidden before removal and the field is nulled, so later highlight
                // calls do nothing.
                RemoveSubview(_highlightBackgroundView);
                _highlightBackgroundView = null;
            }
        }

        /// <summary>
        /// Normally we don't want buttons to steal focus from their text editors. However, in some particular situations,
        /// such as within a dialog where the focus should only ever be an editor, we do need to allow them to do so. This
        /// configuration flag allows for that to happen.
        /// </summary>
        public override bool ShouldSteaFocusFromTextEditors
        {
            get
            {
                return base.ShouldSteaFocusFromTextEditors;
            }
            set
            {
                base.ShouldSteaFocusFromTextEditors = value;
                if (_highlightBackgroundView != null) {
                    _highlightBackgroundView.ShouldSteaFocusFromTextEditors = value;
                }
            }
        }

        protected virtual void AddHightlightBackgroundView(CPView view)
        {
            AddSubview(_highlightBackgroundView);
        }

        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            base.HandlePointerDown(x, y, quietly);
            // Quiet presses change no visuals: the tooltip stays and the pressed state is not
            // applied.
            if (!quietly)
            {
                HideTooltip();
                UpdateInteractionStates(true, true);
            }
            return true;
        }

        protected override bool HandleTouchUp(double x, double y)
        {
            base.HandleTouchUp(x, y);
            HideTooltip();
            // Touch ends with no hover state because there is no pointer left over the view,
            // unlike mouse-up which keeps hover on.
            UpdateInteractionStates(false, false);
            return true;
        }

        protected override bool HandleMouseUp(double x, double y)
        {
            base.HandleMouseUp(x, y);
            HideTooltip();
            UpdateInteractionStates(true, false);
            return true;
        }


        protected override void HandlePointerLeave(double x, double y)
        {
            base.HandlePointerLeave(x, y);
            // Skipped once unloaded, so leave events arriving during teardown do not restyle or
            // touch popups.
            if (!IsUnloaded)
            {
                _isActuallyOver = false;
                UpdateHoverInteraction(false);
                HideTooltip();
            }
        }

        /// <summary>
        /// Whether or not the tooltip should appear immediately without the delay that normally occurs on WPF
        /// </summary>
        public bool ShowMouseOverTooltipImmediately { get; set; }

        protected override void HandlePointerEnter(double x, double y)
        {
            base.HandlePointerEnter(x, y);
            // Set before IsOverInteractionArea, whose default result is this flag.
            _isActuallyOver = true;
            UpdateHoverInteraction(IsOverInteractionArea(x, y));
            if (SupportsTooltips && !IsMouseDown())
            {
                if (ShowMouseOverTooltipImmediately) {
                    ShowTooltip();
                } else if (_tooltipTimer == null) {
                    // This 0.75 s delay is the only one reachable; the 0.25 s branch below sits
                    // inside the not-immediate path, so its condition is never true there.
                    double delay = 0.75;
                    if (ShowMouseOverTooltipImmediately) {
                        delay = 0.25;
                    }
                    _tooltipTimer = new CPTimer(ContextId);
                    _tooltipTimer.StartAndFireOnce(delay, delegate () {
                        ShowTooltip();
                    });
                }
            }
        }

        protected override void HandleMouseMoveWhileNotDown(double x, double y)
        {
            base.HandleMouseMoveWhileNotDown(x, y);
            bool over = IsOverInteractionArea(x, y);
            UpdateHoverInteraction(over);

        }

        /// <summary>
        /// Returns whether or not the specified coordinates are within the interaction area for this view when it comes to
        /// hovering, clicking or touching. This is relative to the local coordinate system.
        /// </summary>
        protected virtual bool IsOverInteractionArea(double x, double y)
        {
            return _isActuallyOver;
        }

        /// <summary>
        /// This will properly set the hover state taking into accoutn the mouse down state too. This is meant
        /// to be called instead of UpdateInteractionStates when manually updating the mouse hover state.
        /// </summary>
        protected void UpdateHoverInteraction(bool over)
        {
            // Keeps the pressed state from the real mouse button, so hovering during a drag does
            // not drop the pressed highlight.
            UpdateInteractionStates(over, IsMouseDown());
        }

        public override void SetCornerRadius(double cornerRadius)
        {
            base.SetCornerRadius(cornerRadius);
            if (_highlightBackgroundView != null)
            {
                _highlightBackgroundView.SetCornerRadius(cornerRadius);
            }
        }

        /// <summary>
        /// Whether or not the interaction selection state is ON (meaning it has been explicitly selected)
        /// </summary>
        public bool SelectedState
        {
            get {
                return _selectedVal;
            }
            set {
                if (value != _selectedVal)
                {
                    _selectedVal = value;
                    if (_selectedVal) {
                        // The selection color overrides hover and press, since
                        // UpdateInteractionStates leaves the background alone while selected.
                        ApplySelectedState(SelectionColorSet);
                    } else {
                        ClearSelectedState();
                    }
                    TriggerSizeChanged();
                }
            }
        }

        /// <summary>
        /// Normally once a button has interaction state applied to it, it can't be changed anymore. For dynamic buttons
        /// such as insert tabs and such, we need to allow the user to apply new interaction colors. This lets that occur.
        /// </summary>
        protected CPThemeColorSet DefaultSelectionColor
        {
            get {
                return CurrentTheme.DefaultInteractionColorSet;
            }
        }

        /// <summary>
        /// Applies the specified interaction color set to the control, creating a copy if it so that callers don't have
        /// to worry about memory management.
        /// </summary>
        public virtual void ApplyInteractionColorSet(CPThemeColorSet colorSet)
        {
            if (colorSet != null)
            {
                // The setter stores a copy, so later changes to the caller's color set do not
                // affect this view.
                SelectionColorSet = colorSet;
                OverridePressedColor = colorSet.Pressed;
                OverrideHoverColor = colorSet.Hover;
            }
        }

        /// <summary>
        /// Resets the interaction color back to the default color
        /// </summary>
        public void ResetInteractionColor()
        {
            ApplyInteractionColorSet(DefaultSelectionColor);
        }

        /// <summary>
        /// Sets the color used to display when the selected state is ON/true.
        /// </summary>
        public CPThemeColorSet SelectionColorSet
        {
            get {
                if (_selectionColorSet == null)
                {
                    // The theme default is stored on first read without a copy, unlike values
                    // passed through the setter.
                    _selectionColorSet = DefaultSelectionColor;
                }
                return _selectionColorSet;
            }
            set {
                if (value != null)
                {
                    // A null value is ignored, so the current selection color stays in place.
                    _selectionColorSet = value.Copy();
                    if (_selectedVal)
                    {
                        ApplySelectedState(_selectionColorSet);
                    }
                }
            }
        }

        protected virtual void ApplySelectedState(CPThemeColorSet color)
        {
            if (_highlightBackgroundView != null)
            {
                _highlightBackgroundView.SetBackgroundColor(color.Native);
            }
        }

        protected virtual void ClearSelectedState()
        {
            if (_highlightBackgroundView != null)
            {
                UpdateInteractionStates(_isCurrentlyHovering, _isMouseCurrentlyDown);
            }
        }

        protected virtual CPThemeColor BackgroundPressedColor
        {
            get {
                if (OverridePressedColor != null) {
                    return OverridePressedColor;
                }
                return DefaultSelectionColor.Pressed;
            }
        }

        protected virtual CPThemeColor BackgroundHoverColor
        {
            get {
                if (OverrideHoverColor != null) {
                    return OverrideHoverColor;
                }
                return DefaultSelectionColor.Hover;
            }
        }

        /// <summary>
        /// CUrrent override pressed color, or null if using default
        /// </summary>
        public CPThemeColor OverridePressedColor { get; set; }

        /// <summary>
        /// Current override hover color, or null if using default
        /// </summary>
        public CPThemeColor OverrideHoverColor { get; set; }

        /// <summary>
        /// Triggers the hover state to on, as if you were mousing over it. This is used internally by our group button
        /// when you roll over the entire group button, and should otherwise rarely be used. Use the 'On' method when
        /// you actually wish to select a button's state and have that moved to the other automatically in a group button.
        /// </summary>
        public void TriggerHover()
        {
            UpdateInteractionStates(true, false);
        }

        /// <summary>
        /// Clears any interaction states. This is restoring whatever the resting background color would be. 
        /// </summary>
        public void ClearHover()
        {
            UpdateInteractionStates(false, false);
        }

        /// <summary>
        /// Forces the specified interaction state to be applied. This is mainly used to force things on and off when the overall
        /// group of interaction views applies a state to the entire group (such as when you move the mouse over the entire group).
        /// </summary>
        public void ForceInteractionState(bool over, bool mouseDown)
        {
            UpdateInteractionStates(over, mouseDown);
        }

        /// <summary>
        /// Whether or not to turn off background highlights for hover/pressed/etc. This is typically used when this button is
        /// in a larger context, such as a maintenance screen, that has various buttons, where it is up to the maintenance
        /// schedule row to apply the interaction state, and not the button itself.
        /// </summary>
        public bool DisableBackgroundHighlights
        {
            get {
                return _disableBackgroundHighlights;
            }
            set {
                if (value != _disableBackgroundHighlights)
                {
                    _disableBackgroundHighlights = value;
                    UpdateInteractionStates();
                }
            }
        }

        /// <summary>
        /// Forces the interaction state to be retriggered.
        /// </summary>
        public void UpdateInteractionStates()
        {
            UpdateInteractionStates(_isCurrentlyHovering, _isMouseCurrentlyDown);
        }

        protected virtual void ApplyPressedColor()
        {
            if (_highlightBackgroundView != null)
            {
                _highlightBackgroundView.SetBackgroundColor(BackgroundPressedColor.Native);
            }
        }

        protected virtual void ApplyHoverColor()
        {
            if (_highlightBackgroundView != null)
            {
                _highlightBackgroundView.SetBackgroundColor(BackgroundHoverColor.Native);
            }
        }

        protected virtual void ApplyRestColor()
        {
            if (_highlightBackgroundView != null) {
                _highlightBackgroundView.SetBackgroundColor(_defaultBg);
            }
        }

        /// <summary>
        /// this gets called when the hover/pressed state changes, and should result in the prior state being cleared, with the
        /// new state being applied.
        /// </summary>
        protected virtual void UpdateInteractionStates(bool over, bool mouseDown)
        {
            // Both flags are saved even while selected, so clearing selection can bring back the
            // right hover or pressed look.
            _isCurrentlyHovering = over;
            _isMouseCurrentlyDown = mouseDown;
            if (!_selectedVal)
            {
                // Priority: selected, then focus, then hover or press, then rest. Focus shows the
                // pressed color even when the pointer is elsewhere.
                if (_hasFocus)
                {
                    if (!DisableBackgroundHighlights)
                    {
                        // focus always uses pressed color
                        ApplyPressedColor();
                    }
                }
                else if (over && !DisableBackgroundHighlights)
                {
                    if (mouseDown)
                    {
                        ApplyPressedColor();
                    }
                    else
                    {
                        ApplyHoverColor();
                    }
                }
                else
                {
                    // This is also reached when highlights are disabled while hovering, so
                    // disabling puts the resting color back.
                    ApplyRestColor();
                }
            }
            if (_highlightBackgroundView != null || SupportsInteractionOpacity)
            {
                // Doing panel measurement again because the opacity being applied to the view above may
                // have caused some text to wrap differently, which may in turn have change the calculated
                // size for the view. Therefore we need to re-measure the view so that the WPF layout engine
                // knows to re-measure it the next time it measures and arrange this button inside a panel
                TriggerSizeChanged();
            }
            if (_interactionChangedAction != null)
            {
                _interactionChangedAction();
            }
        }

        /// <summary>
        /// Resets any hover state and clears any background highlight view changes to their resting state.
        /// </summary>
        public virtual void ResetInteractionStates()
        {
            _isCurrentlyHovering = false;
            _isMouseCurrentlyDown = false;
            if (_selectedVal)
            {
                _selectedVal = false;
                ClearSelectedState();
            }
            // Applied directly without re-evaluating focus, so a focused view loses its focus
            // highlight until the next state update.
            ApplyRestColor();
        }

        public void TurnOffHilightBackgroundView()
        {
            if (_highlightBackgroundView != null)
            {
                _highlightBackgroundView.IsHidden = true;
            }
        }

        public void TurnOnHilightBackgroundView()
        {
            if (_highlightBackgroundView != null)
            {
                _highlightBackgroundView.IsHidden = false;
            }
        }
        
        /// <summary>
        /// Invoked whenever the interaction state changes and gives the subclass an opportunity to update the background color, styling
        /// or opacity for toggle buttons and such. A subclass should also call the superclass if it overriddes this method.
        /// </summary>
        public void AddInteractionStateChangedHandler(ExecutionBlock action)
        {
            _interactionChangedAction = action;
        }

        /// <summary>
        /// Whether or not raw opaicty for the entire button should be adjusted based on the interaction state. If SupportsInteractionState is
        /// true, you do not necessarily need to add a highlightBackgroundView yourself, but rather just have the opacity applied over the entire
        /// button. Note, that check to ensure the view must be added as a the first subview before the content view. This does
        /// somewhat make opacity only suitable for solid color buttons, as opposed to ones with a text/image background color so that
        /// you don't inadvertantly get muddy colors occurring by literally modifying the 
        /// </summary>
        public virtual bool SupportsInteractionOpacity { get; set; }

        /// <summary>
        /// If true, the opacity for this view will not become semi-transparent for disabled views. Typically used if the full opaicty needs
        /// to be used for an alert icon view or such that needs to show its mask too.
        /// </summary>
        public virtual bool IgnoreDisabledOpacity { get; set; }

        /// <summary>
        /// A template method that lets you turn off opacity affecting ImageViews and other related views.
        /// </summary>
        /// <param name="defaultOpacity">The opacity the object already has</param>
        /// <param name="supportsInteractionOpacity">Whether or not interaction opacity is considered in general for the specified object.
        /// This method should return the default opacity if this is false. 
        /// </param>
        /// <returns></returns>
        public double ResolveOpacity(double defaultOpacity, bool supportsInteractionOpacity)
        {
            // Itneractions override disabled, because in a maintenance screen, the disbaled opacity is 30% but the
            // hover or pressed states are 20% for better visibility due to lower contast.
            if (IsDisabled() && !IgnoreDisabledOpacity)
            {
                // Disabled opacity comes first unless ignored; focus and selection then win over
                // the supportsInteractionOpacity argument.
                return CurrentTheme.DisabledOpacity;
            }
            if (_hasFocus)
            {
                return PressedOpacity;
            }
            if (SelectedState)
            {
                return HoverOpacity;
            }
            // Hover and pressed opacity apply only when both the caller and this view enable
            // interaction opacity.
            if (supportsInteractionOpacity && SupportsInteractionOpacity && _isCurrentlyHovering)
            {
                if (_isMouseCurrentlyDown) {
                    return PressedOpacity;
                }
                return HoverOpacity;
            }
            return defaultOpacity;
        }

        /// <summary>
        /// The opacity to use for the pressed interactive state. This defaults to the CurrentTheme.PressedOpacity.
        /// </summary>
        protected virtual double PressedOpacity {
            get {
                return CurrentTheme.PressedOpacity;
            }
        }

        /// <summary>
        /// The opacity to use for the hover state. This defaults to the CurrentTheme.HoverOpacity.
        /// </summary>
        protected virtual double HoverOpacity {
            get {
                return CurrentTheme.HoverOpacity;
            }
        }

        public bool IsInHoverState {
            get {
                return _isCurrentlyHovering;
            }
        }

        public bool IsInMouseDownState {
            get {
                return _isMouseCurrentlyDown;
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            if (_highlightBackgroundView != null)
            {
                MeasureHighlightBackgroundView(_highlightBackgroundView, w, h);
            }
        }

        /// <summary>
        /// Override this to provide any positioning or other customization to the background highlight view
        /// </summary>
        protected virtual void MeasureHighlightBackgroundView(CPView view, double w, double h) {
            // Fills the whole view, from 0,0 at size w by h, in the coordinates of the highlight
            // view's parent.
            ParentToHighlightBGView.MeasureView(view, 0, 0, w, h, 1);
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        public virtual CPCursors PreferredCursor
        {
            get {
                return _cursor;
            }
            set {
                _cursor = value;
                // While disabled the preference is only stored; Enable applies it later.
                if (!IsDisabled())
                {
                    SetCursor(value);
                }
            }
        }

        public override void Enable()
        {
            if (IsDisabled())
            {
                base.Enable();
                SetCursor(PreferredCursor);
                TriggerSizeChanged();
            }
        }

        public override void Disable()
        {
            if (!IsDisabled())
            {
                base.Disable();
                SetCursor(CPCursors.Default);
                HideTooltip();
                // Hover and press are dropped so a disabled view does not stay highlighted; focus
                // styling is left alone.
                if (_isMouseCurrentlyDown || _isCurrentlyHovering)
                {
                    UpdateInteractionStates(false, false);
                }
                TriggerSizeChanged();
            }
        }

        protected virtual bool SupportsTooltips
        {
            get {
                if ((_toolTipText != null && _toolTipText.Length > 0) || HasRichTooltip()) {
                    return true;
                }
                return GetToolTipViewBlock != null;
            }
        }

        /// <summary>
        /// Sets the tooltip title and subtitle - only one of these may be visible on an iOS or Android device.
        /// </summary>
        public void SetTooltip(string title, string subTitle)
        {
            _toolTipText = title;
            _tooltipSubText = subTitle;
        }

        public bool HasRichTooltip()
        {
            return _richText != null && !_richText.Equals("");
        }

        /// <summary>
        /// Sets a tooltip that is in html, with the specified triggers.
        /// </summary>
        public void SetRichTooltip(string richText, CPList richTriggers)
        {
            _richText = richText;
            _richTriggers = richTriggers;
        }

        /// <summary>
        /// Specifies custom colors for the tooltip (including the border which is the text color)
        /// </summary>
        public void SetTooltipColors(CPThemeColorSet color)
        {
            if (color != null)
            {
                color = color.Copy();
            }
            _toolTipColor = color;
        }

        /// <summary>
        /// Sets the font size (in dips) for the tooltip, or 0 if the default font size and family should be used.
        /// </summary>
        public void SetTooltipFont(float fontSize, FontFamily font)
        {
            _tooltipFontSize = fontSize;
            _tooltipFont = font;
        }

        /// <summary>
        /// Returns the custom view that represents the tooltip - used so that developer can update text or image colors
        /// for the tooltip view so that each platform can get more custom styled tooltips. This may return null
        /// if no tooltip data has been set on the view.
        /// </summary>
        public CPViewBase GetTooltipContent()
        {
            return ResolveTooltipContent();
        }

        /// <summary>
        /// Template method to create a rich tooltip - by default it will use the SetTooltip/SetRichTooltip/SetTooptipColors
        /// methods to resolve the tooltip, but a completely custom tooltip can be returned from this method and it should
        /// get placed properly by the superclass.
        /// </summary>
        protected virtual CPViewBase ResolveTooltipContent()
        {
            if (GetToolTipViewBlock != null)
            {
                object custom = GetToolTipViewBlock();
                if (custom != null)
                {
                    return (CPViewBase)custom;
                }
            }
            if (_richText != null)
            {
                return new CPRichLabelTooltip(ContextId, _richText, _richTriggers);
            } else if (_toolTipText != null)
            {
                if (_tooltipFont != null)
                {
                    return new CPLabelTooltip(ContextId, _toolTipText, _tooltipSubText, _toolTipColor, _tooltipFontSize, _tooltipFont);
                }
                return new CPLabelTooltip(ContextId, _toolTipText, _tooltipSubText, _toolTipColor);
            }
            return null;
        }

        /// <summary>
        /// Tooltip views take mouse-down through the delayed path, so a long press can show the
        /// tooltip.
        /// </summary>
        protected override bool UsesMouseDownDelayed
        {
            get {
                return SupportsTooltips;
            }
        }

        /// <summary>
        /// The duration that needs to be met before the mouse down event will be triggered
        /// </summary>
        public double OverrideDelayMouseDownDuration { get; set; }

        protected override double DelayMouseDuration
        {
            get {
                // Any positive override wins, even on views without tooltips; zero or a negative
                // value means no override.
                if (OverrideDelayMouseDownDuration > 0)
                {
                    return OverrideDelayMouseDownDuration;
                }
                if (!SupportsTooltips) {
                    // we don't need to delay click
                    return base.DelayMouseDuration;
                }
                // Avoid falsely showing the tooltip when in fact you are simply clicking a button.
                return 0.25;
            }
        }

        protected override bool HandleTouchDownDelayed(double x, double y)
        {
            if (SupportsTooltips)
            {
                // Consumes the delayed touch-down, so base handling is skipped whenever tooltips
                // exist.
                ShowTooltip();
                return true;
            }
            return base.HandleTouchDownDelayed(x, y);
        }

        private void KillTooltipTimer()
        {
            if (_tooltipTimer != null)
            {
                _tooltipTimer.Stop();
                _tooltipTimer = null;
            }
        }

        protected virtual CPThemeColorSet TooltipColorResolved
        {
            get {
                return _toolTipColor;
            }
        }

        public void ShowTooltip(bool clickToDismiss)
        {
            // Any pending hover timer is stopped first so it cannot open a second tooltip later.
            KillTooltipTimer();
            // if it is already shown, don't show it again
            if (_tooltipId != null) {
                return;
            }
            if (IsDisabled())
            {
                return;
            }
            CPViewBase tooltipView = ResolveTooltipContent();
            if (tooltipView != null)
            {
                // The content is measured first, because the popup is placed using its calculated
                // size.
                tooltipView.CalculateSizeToFit();
                double w = tooltipView.GetCalculatedWidth();
                double h = tooltipView.GetCalculatedHeight();
                _tooltipId = CPPopupManager.ShowTooltip(this, tooltipView, w, h, TooltipPosition, TooltipColorResolved, clickToDismiss);
                if (clickToDismiss)
                {
                    // A click to dismiss tooltip (i.e. one that doesn't go away when you move the mouse) is not tracked
                    _tooltipId = null;
                }
            }
        }

        public void ShowTooltip()
        {
            ShowTooltip(false);
        }

        public CPPopupPosition TooltipPosition { get; set; }

        /// <summary>
        /// Hides the tool tip if it is currently shown.
        /// </summary>
        public void HideTooltip()
        {
            KillTooltipTimer();
            if (_tooltipId != null)
            {
                // The id is cleared after closing so the next hover can show the tooltip again.
                CPPopupManager.Manager(ContextId).ClosePopup(_tooltipId, true);
                _tooltipId = null;
            }
        }

        /// <summary>
        /// Invoked when the view is unloaded, don't forget to call base.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            HideTooltip();
            // The forced timer is stopped so its HideTooltip callback does not run on an unloaded
            // view.
            if (_forceTooltipTimer != null) {
                _forceTooltipTimer.Stop();
                _forceTooltipTimer = null;
            }
        }

        private CPTimer _forceTooltipTimer;

        /// <summary>
        /// Forces showing the tooltip for the specified duration and then hides it.
        /// </summary>
        public void ShowTooltipForDuration(double duration)
        {
            // The timer is reused, so calling this again restarts the countdown on the same timer
            // object.
            if (_forceTooltipTimer == null) {
                _forceTooltipTimer = new CPTimer(ContextId);
            }
            // Does nothing if a tracked tooltip is already showing or the view is disabled, but
            // the hide timer still runs.
            ShowTooltip();
            _forceTooltipTimer.StartAndFireOnce(duration, delegate () {
                HideTooltip();
            });
        }
    }
}
