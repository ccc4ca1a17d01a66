using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// three state button with a label using a tag holder that includes a hole for icons 
    /// </summary>
	public class CPTagButton : CPIconLabelButton
    {
        private CPTagView _tagView;

		/// <summary>
		/// main constructor
		/// </summary>
		/// <param name="contextId"></param>
		/// <param name="buttonSizingGuide"></param>
		public CPTagButton(string contextId, string buttonSizingGuide) : base(contextId, buttonSizingGuide, CPIconButtonStyle.Minimal)
        {
            SetupLabel();
        }

        /// <summary>
        /// main constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="buttonSizingGuide"></param>
        /// <param name="isDropDown"></param>
		public CPTagButton(string contextId, string buttonSizingGuide, bool isDropDown) : base(contextId, buttonSizingGuide, CPIconButtonStyle.Minimal, isDropDown)
		{
			SetupLabel();
		}

        /// <summary>
        /// default foreground color
        /// </summary>
        protected Color DefaultForegroundColor { get { return ColorUtility.CreateNativeColor(255, 255, 255, 255); } }

        /// <summary>
        /// override to disable opacity on tag
        /// </summary>
        protected virtual double TagOpacity
        {
            get
            {
                return 1.0d;
            }
        }

        /// <summary>
        /// sets up the default pill behavior
        /// </summary>
        protected virtual void SetupLabel()
        {
            // White foreground is set before the tag view is made.
            SetColor(DefaultForegroundColor);
            TurnOffHilightBackgroundView();
            _tagView = ResolveTagView();
            AddSubview(_tagView);
            RestOpacity = 1.0;
        }

        /// <summary>
        /// resolves the tag view
        /// </summary>
        /// <returns></returns>
        protected virtual CPTagView ResolveTagView()
        {
            return new CPTagView(ContextId, SizingGuide.Name);
        }

        /// <summary>
        /// gets the tag...
        /// </summary>
        protected CPTagView TagView { get { return _tagView; } }

        /// <summary>
        /// sets the icon inside the hole
        /// </summary>
        /// <param name="icon"></param>
		public void SetHoleIcon(PathIcon icon)
        {
            this._tagView.SetHoleIcon(icon);
        }

        /// <summary>
        /// sets the tag text
        /// </summary>
        /// <param name="text"></param>
        public void SetTagText(string text)
        {
            this._tagView.SetText(text);
        }

        /// <summary>
        /// sets the tag colors
        /// </summary>
        /// <param name="pillColor"></param>
        /// <param name="foregroundColor"></param>
        public void SetTagColor(CPThemeColor pillColor, Color foregroundColor)
        {
            _tagView.SetTagColor(pillColor, foregroundColor);
        }

        /// <summary>
        /// lays out the button
        /// </summary>
        /// <param name="w"></param>
        /// <param name="h"></param>
		protected override void LayoutButton(double w, double h)
        {
            // The tag view fills the button and replaces the base label and icon layout entirely.
            MeasureView(_tagView, 0, 0, w, h);
        }
        
        /// <summary>
        /// applies focus styling
        /// </summary>
        protected override void ApplyFocusStyling()
        {
            base.ApplyFocusStyling();
            // Focus shows as a border on the tag, which is the visible shape.
            _tagView.SetBorderStyle(FocusBorderWidth, CurrentTheme.AccentColor.Native);
        }

        /// <summary>
        /// clears focus styling
        /// </summary>
        protected override void ClearFocusStyling()
        {
            base.ClearFocusStyling();
            _tagView.SetBorderStyle(0, CPTheme.ClearColor().Native);
        }
    }
}
