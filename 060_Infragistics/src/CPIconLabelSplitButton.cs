/*
 * Builds a two-part button: a left labelled button and a right chevron button, each inside its own
 * clipping container, with two thin separator views between them. A left click calls the main
 * handler and a right click calls the secondary handler; each handler receives the matching
 * clipping container. CalculateSizeToFit caches the total size that GetCalculatedWidth and
 * GetCalculatedHeight return, and SizeChanged places the containers and separators. When split
 * visibility is off, the left button fills the whole width and the right side is hidden.
 */
namespace Infragistics
{
    /// <summary>
    /// three state iconlabel split button
    /// </summary>
	public class CPIconLabelSplitButton : CPView
    {
        /// <summary>
        /// Each container is made _cr narrower than its button, so the button's edge at the seam is
        /// cut off.
        /// </summary>
        CPView _leftClippingContainer;
        CPView _rightClippingContainer;


        CPIconLabelButton _leftButton;
        CPIconLabelButton _rightButton;
        /// <summary>
        /// Both separators are placed at the same spot; _backSep uses the accent color and _sep,
        /// added after it, uses the accent hover color.
        /// </summary>
        CPViewBase _backSep;
        CPViewBase _sep;

        /// <summary>
        /// _cr is the amount clipped from each button at the seam; _sw is the separator width.
        /// </summary>
        double _cr;
        double _sw;

        /// <summary>
        /// Only one handler of each kind is kept; the Add methods replace it, and a null handler
        /// makes the click do nothing.
        /// </summary>
        ObjectBlock _main;
        ObjectBlock _secondary;

        /// <summary>
        /// main constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="sizingGuide"></param>
        public CPIconLabelSplitButton(string contextId, string sizingGuide) : this(contextId, sizingGuide, CPIconButtonStyle.Accent)
        {
        }

        /// <summary>
        /// main constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="sizingGuide"></param>
        /// <param name="style"></param>
        public CPIconLabelSplitButton(string contextId, string sizingGuide, CPIconButtonStyle style) : base(contextId)
        {
            _sw = NativeUIUtility.Utility().Densify(1);

            _leftClippingContainer = new CPView(ContextId);
            _leftClippingContainer.ClipToBounds = true;
            
            this.AddSubview(_leftClippingContainer);

            _rightClippingContainer = new CPView(ContextId);
            _rightClippingContainer.ClipToBounds = true;

            this.AddSubview(_rightClippingContainer);

            this._leftButton = new CPIconLabelButton(ContextId, sizingGuide, style);
            _leftButton.ShouldAlignIconLeft = true;
            _leftButton.CanTakeControlOfMouseCursor = false;
            _leftButton.AddClickHandler((x, y) =>
            {
                MainClicked();                
            });
            
            // For example, a sizing guide Size of 32 and Inset of 8 give _cr = (32 - 8) / 2 = 12.
            _cr = (_leftButton.SizingGuide.Size - _leftButton.SizingGuide.Inset) / 2;

            // Adding _cr to the label edge padding grows the left button's calculated width by _cr
            // on its end side, so the label keeps its room after the container clips that amount.
            _leftButton.OverrideLabelEdgePadding = _leftButton.IconEdgePadding + _cr;
            _leftButton.IconOnlyLeftEdgePadding = _cr;
            // A zero inset means the button's width is made only of its icon, label and padding,
            // which keeps the seam arithmetic exact.
            _leftButton.OverrideHInset = 0;

            UIUtility.SetAccessibilityName(_leftClippingContainer, "Global_main_action_button_left");

            _leftClippingContainer.AddSubview(_leftButton);

            this._rightButton = new CPIconLabelButton(ContextId, sizingGuide, style);
            _rightButton.CanTakeControlOfMouseCursor = false;
            _rightButton.ShouldAlignIconRight = true;

            _rightButton.AddClickHandler((x, y) =>
            {
                SecondaryClicked();
            });
            _rightButton.SetIcon(UIPathIcons.Icons().GetChevronDownIcon());
            _rightButton.OverrideHInset = 0;
            // The right button is later placed at -_cr inside its container, so its left _cr is
            // clipped.
            _rightButton.IconOnlyLeftEdgePadding = _cr;

            UIUtility.SetAccessibilityName(_rightClippingContainer, "Global_main_action_button_right");
            

            _rightClippingContainer.AddSubview(_rightButton);
            
            _backSep = new CPViewBase(this.ContextId);
            _backSep.SetBackgroundColor(_leftButton.AccentColor.Native);
            this.AddSubview(_backSep);

            _sep = new CPViewBase(this.ContextId);
            _sep.SetBackgroundColor(_leftButton.AccentColor.Hover.Native);
            this.AddSubview(_sep);
        }

        /// <summary>
        /// gets or sets shouldSteaFocusFromTextEditors
        /// </summary>
        public override bool ShouldSteaFocusFromTextEditors
        {
            get
            {
                return base.ShouldSteaFocusFromTextEditors;
            }
            // Forwards the value to both inner buttons so the whole control behaves as one.
            set
            {
                base.ShouldSteaFocusFromTextEditors = value;
                _leftButton.ShouldSteaFocusFromTextEditors = value;
                _rightButton.ShouldSteaFocusFromTextEditors = value;
            }
        }

        /// <summary>
		/// sets the tool tip off the left button
		/// </summary>
		/// <param name="title"></param>
		/// <param name="subTitle"></param>
		public void SetTooltip(string title, string subTitle)
        {
            // The tooltip is set only on the left button; the chevron side gets none.
            _leftButton.SetTooltip(title, subTitle);
        }

		/// <summary>
		/// main button clicked...
		/// </summary>
		private void MainClicked()
        {
            if (_main != null)
            {
                // The handler receives the clipping container rather than the button itself.
                _main(_leftClippingContainer);
            }
        }

        /// <summary>
        /// chevron button clicked
        /// </summary>
        private void SecondaryClicked()
        {
            if (_secondary != null)
            {
                _secondary(_rightClippingContainer);
            }
        }

        /// <summary>
        /// adds a handler for the main click of the left button
        /// </summary>
        /// <param name="action"></param>
        public void AddMainActionHandler(ObjectBlock action)
        {
            _main = action;
        }

        /// <summary>
        /// adds a handler for a click of the right button
        /// </summary>
        /// <param name="action"></param>
        public void AddSecondaryActionHandler(ObjectBlock action)
        {
            _secondary = action;
        }

        /// <summary>
        /// sets the icon on the left button
        /// </summary>
        /// <param name="icon"></param>
		public void SetIcon(PathIcon icon)
        {
            _leftButton.SetIcon(icon);
        }

        /// <summary>
        /// sets the label text of thet left button..
        /// </summary>
        /// <param name="text"></param>
        public void SetText(string text)
        {
            _leftButton.SetText(text);
        }

        /// <summary>
        /// layout the views
        /// </summary>
        /// <param name="w"></param>
        /// <param name="h"></param>
		public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // For example, a left width of 100, a right width of 40, _cr 12 and _sw 1 give a left
            // container at 0 with width 88, separators at 88 with width 1, and a right container
            // at 89 with width 28, for 117 in total. This matches the width CalculateSizeToFit
            // produces.
            if (_splitVisibility == true)
            {
                double th = h;
                double tty = 0;

                double lw = _leftButton.GetCalculatedWidth();
                double x = 0;
                double lcw = lw - _cr;

                _leftClippingContainer.MeasureView(_leftButton, 0, tty, lw, th, 1);

                MeasureView(_leftClippingContainer, x, tty, lcw, th, 1);
                
                x += lcw;

                // The separators take the left button's layout height and are centered vertically;
                // they dim to the theme's disabled opacity while this view is disabled.
                double lbt = _leftButton.ResolveLayoutHeight();
                var opacity = 1.0;
                if (IsDisabled())
                {
                    opacity = CurrentTheme.DisabledOpacity;
                }

                MeasureView(_backSep, x, (tty + (th / 2) - (lbt / 2)), _sw, lbt, opacity);
                MeasureView(_sep, x, (tty + (h / 2) - (lbt / 2)), _sw, lbt, opacity);
                x += _sw;

                double rw = _rightButton.GetCalculatedWidth();
                
                // Placing the right button at -_cr shifts its left edge out of the container, and
                // the container width is then reduced by _cr so both ends line up.
                _rightClippingContainer.MeasureView(_rightButton, -_cr, tty, rw, th, 1);

                rw -= _cr;

                MeasureView(_rightClippingContainer, x, tty, rw, th, 1);
            }
            else
            {
                // Without the split, the left button keeps its own calculated height, is centered
                // vertically, and is stretched to the full width.
                double th = _leftButton.GetCalculatedHeight();
                double tty = (h / 2) - (th / 2);
                _leftClippingContainer.MeasureView(_leftButton, 0, 0, w, th, 1);
                MeasureView(_leftClippingContainer, 0, tty, w, th, 1);
            }

        }

        /// <summary>
        /// These cached sizes are read by the size getters. They stay 0 until CalculateSizeToFit
        /// first runs and are stale until it runs again.
        /// </summary>
        double _th;
        double _tw;

        /// <summary>
        /// calculates the size
        /// </summary>
		public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();
            _leftButton.CalculateSizeToFit();
            _th = _leftButton.GetCalculatedHeight();
            _tw = _leftButton.GetCalculatedWidth();

            if (_splitVisibility == true)
            {
                _rightButton.CalculateSizeToFit();
                // _cr is subtracted once for each clipped side, which mirrors the container widths
                // used in SizeChanged.
                _tw -= _cr;
                _tw += _sw;
                _tw += _rightButton.GetCalculatedWidth();
                _tw -= _cr;
            }          
        }

        /// <summary>
        /// gets the calculated height
        /// </summary>
        /// <returns></returns>
        public override double GetCalculatedHeight()
        {
            return _th;
        }

        /// <summary>
        /// gets the calculated width
        /// </summary>
        /// <returns></returns>
        public override double GetCalculatedWidth()
        {
            return _tw;
        }

        /// <summary>
        /// The split starts out visible.
        /// </summary>
        private bool _splitVisibility = true;

        /// <summary>
        /// set split visibility
        /// </summary>
        /// <param name="visible"></param>
		public void SetSplitVisibility(bool visible)
        {
            // Only visibility and the flag change here; the cached width keeps the split size
            // until CalculateSizeToFit runs again.
            _splitVisibility = visible;
            _rightClippingContainer.IsHidden = !visible;
            _backSep.IsHidden = !visible;
            _sep.IsHidden = !visible;
        }

        /// <summary>
        /// disable
        /// </summary>
        public override void Disable()
        {
            // Disabling the inner buttons is needed as well, because their click handlers are what
            // trigger the actions.
            base.Disable();
            _leftButton.Disable();
            _rightButton.Disable();
        }

        /// <summary>
        /// enable
        /// </summary>
        public override void Enable()
        {
            base.Enable();
            _leftButton.Enable();
            _rightButton.Enable();
        }
    }
}
