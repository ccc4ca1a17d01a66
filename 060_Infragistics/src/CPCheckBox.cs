/*
 * A check box drawn as two stacked icons: the base button icon shows the unchecked (or not-set)
 * glyph, and a separate PathIconView child overlays the checked glyph. On each state change
 * EnsureState picks the icons, re-renders, and can ask the parent to re-layout. MeasureIcon then
 * sizes the pair by state: when checked, the base icon grows to twice the slot and the overlay
 * fills the slot; otherwise the base icon fills the slot and the overlay shrinks to a tenth,
 * centred. Setup must run before SetChecked or Update, because both use the overlay view that
 * Setup creates.
 */
namespace Infragistics
{
    public class CPCheckBox : CPIconLabelButton
    {
        #region Initialization

        /// <summary>
        /// Starts as Checked, so the accessibility names set in the constructors end in "Checked".
        /// </summary>
        private CPCheckedState _checkedState = CPCheckedState.Checked;

        /// <summary>
        /// Optional; when null, clicks do not toggle the state at all.
        /// </summary>
        private ExecutionBoolBlock _isCheckedChangedBlock;

        private PathIconView _checkedIconView;

        /// <summary>
        /// Chains to the two-argument constructor first, so the name set here replaces the one set
        /// there.
        /// </summary>
        public CPCheckBox(string contextId, string itemGuideStyle, ExecutionBoolBlock checkedStateChangedBlock) : this(contextId, itemGuideStyle)
        {
            UIUtility.SetAccessibilityName(this, "check_box_button_" + ResolveCheckedStateString(_checkedState));
            _isCheckedChangedBlock = checkedStateChangedBlock;
        }

        public CPCheckBox(string contextId, string itemGuideStyle) : base(contextId, itemGuideStyle, CPIconButtonStyle.Standard)
        {
            UIUtility.SetAccessibilityName(this, "check_box_button_radio_" + ResolveCheckedStateString(_checkedState));
            IsRadioButton = false;
            IsThreeStateCheckBox = false;
        }

        public override void Setup()
        {
            base.Setup();

            // Makes each EnsureState call end with TriggerSizeChanged, so the parent re-runs
            // MeasureIcon for the new state.
            TriggerSizeChangeWhenCheckStateChanges = true;
            _checkedIconView = new PathIconView(ContextId);
            _checkedIconView.OutlineOnly = false;
            AddSubview(_checkedIconView);
        }

        protected override void ApplyButtonStyling()
        {
            base.ApplyButtonStyling();
            RestOpacity = 1;
        }

        #endregion
        #region Settings

        public bool IsRadioButton { get; set; }
        public bool IsThreeStateCheckBox { get; set; } // three state has a middle cap no checked selected state

        public PathIcon CustomCheckedIcon { get; set; }
        public PathIcon CustomUncheckedIcon { get; set; }
        public PathIcon CustomNotSetIcon { get; set; }

        /// <summary>
        /// Maps any state other than Checked and NotChecked to "NotSet"; SetChecked relies on these
        /// strings to swap the state word inside the accessibility name.
        /// </summary>
        public static  string ResolveCheckedStateString(CPCheckedState state)
        {
            if (state == CPCheckedState.Checked)
            { return "Checked"; }
            if (state == CPCheckedState.NotChecked)
            { return "NotChecked"; }
            return "NotSet";
        }
        /// <summary>
        /// A custom icon wins over the radio or box default.
        /// </summary>
        protected virtual PathIcon ResolveCheckedIcon()
        {
            if (CustomCheckedIcon != null)
            { return CustomCheckedIcon; }

            if (IsRadioButton)
            { return UIPathIcons.Icons().GetCheckedIcon(ContextId); }


            return UIPathIcons.Icons().GetSelectedIcon(ContextId);
        }
        protected virtual PathIcon ResolveUncheckedIcon()
        {
            if (CustomUncheckedIcon != null)
            { return CustomUncheckedIcon; }

            if (IsRadioButton)
            { return UIPathIcons.Icons().GetUncheckedIcon(ContextId); }


            return UIPathIcons.Icons().GetUnselectedIcon(ContextId);
        }
        /// <summary>
        /// A two-state box has no distinct not-set glyph and falls back to the unchecked icon.
        /// </summary>
        protected virtual PathIcon ResolveNotSetIcon()
        {
            if (!IsThreeStateCheckBox)
            { return ResolveUncheckedIcon();  }

            if (CustomNotSetIcon != null)
            { return CustomNotSetIcon; }

            return UIPathIcons.Icons().GetCheckBoxNotSetIcon(ContextId);
        }

        #endregion
        #region State

        public CPCheckedState State
        { get { return _checkedState; } }
        public void SetChecked(CPCheckedState state)
        {
            // Runs before _checkedState changes, so the word replaced is the old state's string.
            UIUtility.SetAccessibilityName(this, NativeStringUtility.Replace(AccessibilityName, ResolveCheckedStateString(_checkedState), ResolveCheckedStateString(state)));

            _checkedState = state;
            EnsureState(_checkedState);
        }

        public void SetCheckedIconColor (CPThemeColor color)
        {
            if (_checkedIconView != null)
            { _checkedIconView.SetIntColor(color.Color); }
        }
        protected virtual void EnsureState(CPCheckedState state)
        {
            // The overlay always holds the checked glyph; which state shows is decided by sizing
            // in MeasureIcon, not by swapping this icon.
            _checkedIconView.SetIcon(ResolveCheckedIcon());

            // Checked and NotSet both take ResolveNotSetIcon as the base icon, which for a
            // two-state box is the unchecked glyph under the checked overlay.
            if (state == CPCheckedState.NotChecked)
            { SetIcon(ResolveUncheckedIcon()); }
            else
            { SetIcon(ResolveNotSetIcon()); }


            Update();

            if (TriggerSizeChangeWhenCheckStateChanges)
            { TriggerSizeChanged(); }
        }

        public override void Update()
        {
            base.Update();
            _checkedIconView.Render(false);
        }

        /// <summary>
        /// Both cases centre on the slot's midpoint. Example for x=0, y=0, w=20, h=20: midpoint
        /// (10,10); checked gives a base rect at (-10,-10) sized 40×40, and the overlay gets (0,0)
        /// 20×20; otherwise the base gets (0,0) 20×20 and the overlay gets (9,9) 2×2.
        /// </summary>
        protected override void MeasureIcon(double x, double y, double w, double h, double o)
        {
            double attachmentPointx = x + (w / 2);
            double attachmentPointy = y + (h / 2);

            if (_checkedState == CPCheckedState.Checked)
            {
                double mult = 2.0;
                double cw = (double)(w * mult);
                double ch = (double)(h * mult);

                double cx = attachmentPointx - (cw / 2);
                double cy = attachmentPointy - (ch / 2);

                base.MeasureIcon(cx, cy, cw, ch, 0.0);
                MeasureView(_checkedIconView, x, y, w, h, o);
                
            }
            else
            {
                double mult = 0.1;
                double cw = (double)(w * mult);
                double ch = (double)(h * mult);

                double cx = attachmentPointx - (cw / 2);
                double cy = attachmentPointy - (ch / 2);

                base.MeasureIcon(x, y, w, h, o);
                MeasureView(_checkedIconView, cx, cy, cw, ch, 0.0);
            }
        }

        public bool TriggerSizeChangeWhenCheckStateChanges { get; set; }

        #endregion
        #region Click

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            if (_isCheckedChangedBlock != null)
            {
                // Any state other than Checked, NotSet included, toggles to Checked.
                CPCheckedState nextState = State == CPCheckedState.Checked ? CPCheckedState.NotChecked : CPCheckedState.Checked;
                SetChecked(nextState);
                // The callback gets true only when the new state is Checked.
                _isCheckedChangedBlock(_checkedState == CPCheckedState.Checked ? true : false);
            }
        }

        #endregion
    }
}
