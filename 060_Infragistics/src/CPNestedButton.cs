namespace Infragistics 
{
    /// <summary>
    /// three state button with a label that hosts a nested button in place of the icon
    /// </summary>
    public class CPNestedButton : CPIconLabelButton
    {
        CPIconButton _nestedButton;
		/// <summary>
		/// main constructor
		/// </summary>
		/// <param name="nestedButton"></param>
		public CPNestedButton(CPIconButton nestedButton) : base(nestedButton.ContextId, nestedButton.SizingGuide.Name, CPIconButtonStyle.Standard)
        {
            _nestedButton = nestedButton;
            // Disabled so clicks reach the outer button; IgnoreDisabledOpacity keeps it from
            // looking dimmed.
            _nestedButton.OverrideHInset = 0;
            _nestedButton.Disable();
            _nestedButton.IgnoreDisabledOpacity = true;
            _nestedButton.SetCursor(CPCursors.Clickable);
            this.AddSubview(_nestedButton);
        }

        /// <summary>
        /// will always layout as a label to enable drop down and icons
        /// </summary>
		protected override bool LayoutAsLabel { get { return true; } }

		/// <summary>
		/// returns true always
		/// </summary>
		public override bool HasIcon
        {
            // Always true so layout reserves the icon slot that the nested button fills.
            get
            {
                return true;
            }
        }

        /// <summary>
        /// routes to the nested buttons size
        /// </summary>
        public override double IconSize
        {
            get
            {
                // Re-measured on every read, since the nested button's size can change at any
                // time.
                _nestedButton.CalculateSizeToFit();
                return _nestedButton.GetCalculatedWidth();
            }
        }

        /// <summary>
        /// lays out the button
        /// </summary>
        /// <param name="x"></param>
        /// <param name="h"></param>
        protected override void LayoutIcon(double x, double h)
        {
            base.LayoutIcon(x, h);

            double iw = _nestedButton.GetCalculatedWidth();
            double ih = _nestedButton.GetCalculatedHeight();

            // Centred on the button height at the icon x given by the base layout.
            MeasureView(_nestedButton, x, (h / 2) - (ih / 2), iw, ih, 1);
        }
    }
}
