using System;
using System.Windows;
using System.Windows.Media;
namespace Infragistics
{
    /// <summary>
    /// three state button with a header and using an optional icon and has a dropdown
    /// </summary>
	public class CPIconHeaderedLabelButton : CPIconLabelButton
    {
        /// <summary>
        /// The header sits above the main label; it keeps the base font size and bold face while
        /// the main label is stepped down.
        /// </summary>
        private CPLabel _headerLabel;

        /// <summary>
        /// when true, the bottom text aligns to the right edge
        /// </summary>
        public bool AlignBottomTextToRight;

        /// <summary>
        /// when true, the arrow aligns with the bottom text
        /// </summary>
        public bool AlignArrowToBottomText = true;

        /// <summary>
        /// default constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="buttonSizingGuide"></param>
        /// <param name="style"></param>
        public CPIconHeaderedLabelButton(string contextId, string buttonSizingGuide, CPIconButtonStyle style) : this(contextId, buttonSizingGuide, style, true)
        {

        }

        public CPIconHeaderedLabelButton(string contextId, string buttonSizingGuide, CPIconButtonStyle style, bool isDropDown) : base(contextId, buttonSizingGuide, style, isDropDown)
        {
            // Steps the main label down one font size so the header reads as the larger, primary
            // text.
            SetOverrideFontSize(CurrentTheme.ResolveStepDownFontSize(SizingGuide.FontSize));

            _headerLabel = new CPLabel(ContextId);
            // Clipped so a long header truncates inside the width given by ResolveLabelWidth
            // rather than overflowing.
            _headerLabel.SetTextClipping(true);
            _headerLabel.SetFont(SizingGuide.FontSize, CurrentTheme.BoldFont);
            AddSubview(_headerLabel);
        }

        /// <summary>
        /// will always layout as a label to enable drop down and icons
        /// </summary>
		protected override bool LayoutAsLabel { get { return true; } }

		/// <summary>
		/// sets the font of the header
		/// </summary>
		/// <param name="fontSize"></param>
		/// <param name="font"></param>
		public void SetHeaderFont(float fontSize, FontFamily font)
        {
            _headerLabel.SetFont(fontSize, font);
        }

        /// <summary>
        /// sets the header content
        /// </summary>
        /// <param name="header"></param>
		public void SetHeader(string header)
        {
            _headerLabel.SetText(header);
            // The header sets its own accessibility name, unlike SetText in the base which only
            // fills an empty name.
            _headerLabel.AccessibilityName = UIUtility.GetValidAccessibilityName("label_", header);
        }

        /// <summary>
        /// returns the header label tooltip by default
        /// </summary>
        /// <returns></returns>
        protected override string ResolveTooltipString()
        {
            // Clipped-text tooltips show the header, not the bottom text, since the header is the
            // primary content.
            return _headerLabel.GetText();
        }

        public bool UseDynamicHeaderOpacity { get; set; }

        /// <summary>
		/// test override condition to override the opacity of the label
		/// </summary>
		public override double OverrideLabelOpacity
        {
            get 
            {
                if (UseDynamicHeaderOpacity)
                {
                    // When set, the getter always reports the disabled opacity, whatever value was
                    // stored through the setter.
                    return CurrentTheme.DisabledOpacity;
                } 
                else 
                {
                    return base.OverrideLabelOpacity;
                }
            }
            set
            {
                base.OverrideLabelOpacity = value;
            }
        }


        /// <summary>
        /// only render the drop down if there is a header
        /// </summary>
        protected override bool CanLayoutDropDown { get { return HasText; } }

		/// <summary>
		/// layout the label views
		/// </summary>
		/// <param name="x"></param>
		/// <param name="y"></param>
		/// <param name="w"></param>
		/// <param name="h"></param>
		protected override void LayoutLabel(double x, double y, double w, double h)
        {
            _headerLabel.CalculateSizeToFit();
            double lw = _headerLabel.GetCalculatedWidth();
            double lh = _headerLabel.GetCalculatedHeight();

            double labelHeadH = 0;

            // A header with no width counts as absent, so it takes no height and the bottom text
            // centres on its own.
            if (lw == 0)
            {
                lh = 0;
            }

            if (Label != null && HasText)
            {
                labelHeadH = Label.GetCalculatedHeight();
            }

            // Centres the header and bottom text as one block. Example: h 40, header 16, label 12
            // gives a top of 20 - 14 = 6.
            var lty = (h / 2) - ((labelHeadH + lh) / 2);

            // The header rests at the disabled opacity unless dynamic opacity is on, in which case
            // it follows the button state.
            double opacity = CurrentTheme.DisabledOpacity;

            if (UseDynamicHeaderOpacity)
            {
                opacity = this.ResolveOpacity(RestOpacity, true);
            }

            lw = ResolveLabelWidth(x, w, lw, false);

            MeasureView(_headerLabel, x, lty, lw, lh, opacity);

            // With no bottom text the arrow cannot follow it, so it is placed beside the header,
            // centred on the header line.
            if (HasDropDown && !CanLayoutDropDown)
            {
                double ddx = x + lw;
                ddx += AdditionalDropDownIndicatorSpacing;

                LayoutDropDown(ddx, lty + (lh / 2) - (DropDownSize / 2), DropDownSize);                
            }
            // The bottom text starts directly under the header.
            y = lty + lh;

            if (AlignBottomTextToRight && HasText)
            {
                double cw = LabelToLayout.GetCalculatedWidth();
                if (cw < lw)
                {
                    double leftAlignedX = x;

                    // take off the "padding" amount...
                    double endSpacing = GetLabelRightSideSpacing(HasDropDown);
                    x += lw - cw;
                    // Right-aligns the bottom text under the header, but never left of the header
                    // start and never into the end spacing. Example: lw 100, cw 60 moves x by 40,
                    // then clamped to w - (60 + endSpacing).
                    x = Math.Max(leftAlignedX, Math.Min(x, w - (cw + endSpacing)));
                }
            }            

            base.LayoutLabel(x, y, w, h);
        }


        /// <summary>
        /// overrides main label dropdown layout to shift the dropdown down to align with the sub label
        /// </summary>
        /// <param name="x"></param>
        /// <param name="labelTop"></param>
        /// <param name="labelWidthXOffset"></param>
        /// <param name="labelHeight"></param>
        /// <param name="h"></param>
        /// <returns></returns>
        protected override double LayoutLabelDropDown(double x, double labelTop, double labelWidthXOffset, double labelHeight, double h)
        {
            if (AlignArrowToBottomText == false)
            {
                // Centres the arrow on the full button height instead of on the bottom text.
                labelTop = 0;
                labelHeight = CurrentHeight;

                double headerWdith = _headerLabel.GetCalculatedWidth();
                // Pushes the arrow past the header when the header is wider than the bottom text,
                // so the two never overlap.
                if (AlignBottomTextToRight == false && labelWidthXOffset < headerWdith)
                {
                    x += headerWdith - labelWidthXOffset;
                    labelWidthXOffset = headerWdith;
                }
            }
            return base.LayoutLabelDropDown(x, labelTop, labelWidthXOffset, labelHeight, h);
        }

        /// <summary>
        /// overrides the calculated width to also cover the header text
        /// </summary>
        /// <param name="calw"></param>
		protected override double EnsureCalcW(double calw)
        {
            _headerLabel.CalculateSizeToFit();
            double aw = _headerLabel.GetCalculatedWidth();
            aw += HInset;

            if (HasIcon)
            {
                aw += IconEdgePadding;
                aw += IconSize;
                aw += IconLabelPadding;
            }
            else
            {
                aw += LabelEdgePadding;
            }

            // When the arrow sits beside the bottom text its width is already counted by the base,
            // so only edge padding is added here.
            if (AlignArrowToBottomText == false || CanLayoutDropDown == false)
            {
                aw += CalcDropDownWidth();
            } else
            {
                aw += LabelEdgePadding;
            }
            // Width is the larger of the bottom-text layout and the header layout, so neither gets
            // clipped by the other.
            return Math.Max(calw, aw);
        }
    }
}
