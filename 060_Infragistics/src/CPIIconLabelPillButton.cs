using System;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// three state pill button with hilight background view when hover and using an optional icon and has a dropdown
    /// </summary>
	public class CPIIconLabelPillButton : CPIconLabelButton
    {
        CPView _pillBackgroundView;

        /// <summary>
        /// A density-scaled gap between the pill and the arrow, also taken off the pill width.
        /// </summary>
        private double _arrowSpacing;

        /// <summary>
        /// main constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="buttonSizingGuide"></param>
		public CPIIconLabelPillButton(string contextId, string buttonSizingGuide) : base(contextId, buttonSizingGuide, CPIconButtonStyle.Minimal)
        {
            SetupPill();
        }

        /// <summary>
        /// main constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="buttonSizingGuide"></param>
        /// <param name="isDropDown"></param>
		public CPIIconLabelPillButton(string contextId, string buttonSizingGuide, bool isDropDown) : base(contextId, buttonSizingGuide, CPIconButtonStyle.Minimal, isDropDown)
        {
            SetupPill();
        }

        /// <summary>
        /// default foreground color
        /// </summary>
		protected Color DefaultForegroundColor { get { return ColorUtility.CreateNativeColor(255, 255, 255, 255); } }

		private bool _treatAsStandardButton;

		/// <summary>
		/// when true, this will treat the mapping as a standard button: the pill will hide and the text will darken
		/// </summary>
		public bool TreatAsStandardButton
        {
            get
            {
                return _treatAsStandardButton;
            }
            set
            {
                // Only acts on a change, so setting the same value twice does not reapply styling.
                if (_treatAsStandardButton != value)
                {
                    _treatAsStandardButton = value;
                    if (_treatAsStandardButton == true)
                    {
                        // -1 restores the sizing guide paddings in place of the pill's Padding5
                        // values.
                        this.OverrideIconLabelPadding = -1;
                        this.OverrideLabelEdgePadding = -1;
                        this.TurnOnHilightBackgroundView();
                        this.SetFont(CurrentTheme.RegularFont);
                        this.ChangeButtonStyle(CPIconButtonStyle.Standard);
                        // Standard mode rests dimmed like a plain button, while the pill rests
                        // fully opaque.
                        this.RestOpacity = CurrentTheme.DisabledOpacity;
                        _pillBackgroundView.IsHidden = true;
                    }
                    else
                    {
                        this.SetDefaultPaddings();
                        this.TurnOffHilightBackgroundView();
                        this.SetDefaultFont();
                        this.ChangeButtonStyle(CPIconButtonStyle.Minimal);
                        this.RestOpacity = 1.0;
                        _pillBackgroundView.IsHidden = false;
                    }
                }
            }
        }

        /// <summary>
        /// sets the default padding block
        /// </summary>
        protected void SetDefaultPaddings()
        {
            this.OverrideIconLabelPadding = CurrentTheme.Padding5;
            this.OverrideLabelEdgePadding = CurrentTheme.Padding5;
        }

        /// <summary>
        /// sets the font to medium as the default
        /// </summary>
        protected void SetDefaultFont()
        {
            this.SetFont(CurrentTheme.MediumFont);
        }

        /// <summary>
        /// initial setup state
        /// </summary>
        protected virtual void SetupPill()
        {
            _arrowSpacing = NativeUIUtility.Utility().Densify(2);
            
            SetColor(DefaultForegroundColor);
            OverrideDropDownColor = CurrentTheme.ForegroundColorOverMainAtRest.Native;
            SetDefaultFont();
            SetDefaultPaddings();
            TurnOffHilightBackgroundView();
            _pillBackgroundView = new CPView(ContextId);
            _pillBackgroundView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            AddSubview(_pillBackgroundView);
            RestOpacity = 1.0;

            // A single space makes HasText true, so Label exists for the pill height measuring
            // code that reads it.
            SetText(" ");
        }

		/// <summary>
		/// gets or sets test to hide the pill
		/// </summary>
		public bool HidePill { get { return _pillBackgroundView.IsHidden; } set { _pillBackgroundView.IsHidden = value; } }

		/// <summary>
		/// gets or sets shouldSteaFocusFromTextEditors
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
                _pillBackgroundView.ShouldSteaFocusFromTextEditors = value;
            }
        }

        /// <summary>
        /// override to modify opacity
        /// </summary>
        protected virtual double PillOpacity
        {
            get
            {
                return 1.0d;
            }
        }

        /// <summary>
        /// sets the pill background
        /// </summary>
        /// <param name="pillColor"></param>
        public void SetPillColor(CPThemeColor pillColor)
        {
            _pillBackgroundView.SetBackgroundColor(pillColor.Native);
            
        }

        /// <summary>
        /// override dropdown indicator spacing if not styled as a standard button
        /// </summary>
		protected override double AdditionalDropDownIndicatorSpacing
        {
            get
            {
                if (TreatAsStandardButton == false)
                {
                    // The arrow sits outside the pill, so its gap includes the pill padding plus
                    // the extra arrow spacing.
                    return IconLabelPadding + _arrowSpacing;
                }
                return base.AdditionalDropDownIndicatorSpacing;
            }
        }

        /// <summary>
        /// measures the background view
        /// </summary>
        /// <param name="view"></param>
        /// <param name="w"></param>
        /// <param name="h"></param>
		protected override void MeasureHighlightBackgroundView(CPView view, double w, double h)
        {
            base.MeasureHighlightBackgroundView(view, w, h);

            // The pill hugs the text with IconLabelPadding above and below.
            double bh = Label.GetCalculatedHeight() + IconLabelPadding * 2;
            
            double bw = w;

            if (this.HasDropDown == true)
            {
                // The pill stops before the arrow, so the arrow sits outside the highlight.
                bw -= DropDownSize + IconEdgePadding + _arrowSpacing;
            }

            MeasureView(_pillBackgroundView, 0, h / 2 - bh / 2 , bw, bh, PillOpacity);
        }

        /// <summary>
        /// gets calculated height
        /// </summary>
        /// <returns></returns>
        public override double GetCalculatedHeight()
        {
            // The button is never shorter than the pill, or the pill would be cut off.
            return Math.Max(base.GetCalculatedHeight(), Label.GetCalculatedHeight() + IconLabelPadding * 2);
        }

        /// <summary>
        /// applies focus styling
        /// </summary>
		protected override void ApplyFocusStyling()
        {
            base.ApplyFocusStyling();
            if (TreatAsStandardButton == false)
            {
                // The focus border goes on the pill, which is the visible shape, not the button
                // bounds.
                _pillBackgroundView.SetBorderWidth(FocusBorderWidth);
                _pillBackgroundView.SetBorderColor(CurrentTheme.AccentColor.Native);
            }
        }

        /// <summary>
        /// clears focus styling
        /// </summary>
		protected override void ClearFocusStyling()
        {
            base.ClearFocusStyling();
            if (TreatAsStandardButton == false)
            {
                _pillBackgroundView.SetBorderWidth(0);
                _pillBackgroundView.SetBorderColor(CPTheme.ClearColor().Native);
            }
        }
    }
}
