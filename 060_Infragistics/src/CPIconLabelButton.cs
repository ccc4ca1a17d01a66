using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	/// <summary>
	/// three state button with a label and using an optional icon and has a dropdown
	/// </summary>
	public class CPIconLabelButton : CPIconButton
    {
        CPLabel _label;
        bool _hasText;
        FontFamily _font;
        /// <summary>
        /// Values of zero or below mean no override, and ResolveFontSize then uses the sizing guide
        /// size.
        /// </summary>
        float _overrideFontSize = -1.0f;

        CPThemeColor _overrideLabelColor;

        /// <summary>
        /// when true the icon is to the right of the label instead of the left
        /// </summary>
        public bool DisplayIconRightOfText;

        /// <summary>
        /// Set during layout when the label had to shrink below its natural width, which turns
        /// tooltips on.
        /// </summary>
        bool _needsTooltip;

        /// <summary>
        /// spacing for additional content
        /// </summary>
        public double AdditionalContentSpacing;

        /// <summary>
        /// constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="buttonSizingGuide"></param>
        /// <param name="style"></param>
		public CPIconLabelButton(string contextId, string buttonSizingGuide, CPIconButtonStyle style) : base(contextId, buttonSizingGuide, style)
        {
        }

        /// <summary>
        /// constructor
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="buttonSizingGuide"></param>
        /// <param name="style"></param>
		public CPIconLabelButton(string contextId, string buttonSizingGuide, CPIconButtonStyle style, bool isDropDown) : base(contextId, buttonSizingGuide, style, isDropDown)
		{
		}

        /// <summary>
        /// gets the label
        /// </summary>
		protected CPLabel Label { get { return _label; } }

		/// <summary>
		/// returns true when the label has any text
		/// </summary>
		public virtual bool HasText { get { return _hasText; } }

		/// <summary>
		/// returns true if this should layout with a fixed width
		/// </summary>
		public bool IsFixedWidth { get; set; }

		/// <summary>
		/// setup the view
		/// </summary>
		public override void Setup()
        {
            base.Setup();
            // A negative override means IconLabelPadding falls back to the sizing guide value.
            this.OverrideIconLabelPadding = -1;
        }

        /// <summary>
        /// The label is created only once text first appears, then hidden rather than removed so it
        /// can be reused.
        /// </summary>
        private void EnsureLabel()
        {
            if (_hasText == true)
            {
                if (_label == null)
                {
                    _label = CreateLabel();
                }
                _label.IsHidden = false;
            } else
            {
                if (_label != null)
                {
                    _label.IsHidden = true;
                }
            }
        }

        /// <summary>
        /// create the label
        /// </summary>
        /// <returns></returns>
        protected CPLabel CreateLabel()
        {
            CPLabel lbl = new CPLabel(ContextId);            
            lbl.SetTextColor(_overrideLabelColor != null ? _overrideLabelColor.Native : GetColor());
            lbl.SetFont(ResolveFontSize(), ResolveFont());
            lbl.SetTextClipping(true);
            this.AddSubview(lbl);            
            return lbl;
        }

        /// <summary>
        /// applies needed style configuration to this control
        /// </summary>
        protected override void ApplyButtonStyling()
        {
            if (_label != null)
            {
                // Taken out and put back around the base styling so the label stays above any
                // views the base adds.
                RemoveSubview(_label);
            }
            base.ApplyButtonStyling();
            
            if (_label != null)
            {
                AddSubview(_label);
            }

            UpdateFont();
        }

        /// <summary>
        /// gets the label text
        /// </summary>
        /// <returns></returns>
		public string GetText()
        {
            if (_hasText)
            {
                // Returns null, not an empty string, when there is no text.
                return _label.GetText();
            }
            return null;
        }

        /// <summary>
        /// sets the color
        /// </summary>
        /// <param name="color"></param>
		public override void SetColor(Color color)
        {
            base.SetColor(color);
            // An override colour set through SetOverrideLabelColor wins over the button colour.
            if (_hasText == true && _overrideLabelColor == null)
            {
                _label.SetTextColor(color);
            }
        }

        /// <summary>
        /// sets the label text
        /// </summary>
        /// <param name="text"></param>
        public void SetText(string text)
        {
            // Null and "" both count as no text, which hides the label and turns off label layout.
            _hasText = text != null && text.Length > 0;

            this.EnsureLabel();

            if (_label != null)
            {
                _label.SetText(text);
                // Only fills in an accessibility name if none is set, so a name from the
                // AccessibilityName setter is kept.
                if (_label.AccessibilityName == null || _label.AccessibilityName == "")
                {
                    _label.AccessibilityName = UIUtility.GetValidAccessibilityName("label_", text);
                }
            }
        }

        /// <summary>
        /// sets the font size
        /// </summary>
        /// <param name="fontSize"></param>
		public void SetOverrideFontSize(float fontSize)
        {
            _overrideFontSize = fontSize;
            this.UpdateFont();
        }

        /// <summary>
        /// sets the label text override color
        /// </summary>
        /// <param name="color"></param>
		public void SetOverrideLabelColor(CPThemeColor color)
        {
            _overrideLabelColor = color;
            // Applied now if the label exists, otherwise when the label is created.
            if (_label != null)
            {
                _label.SetTextColor(_overrideLabelColor.Native);
            }
        }

        /// <summary>
        /// sets the font
        /// </summary>
        /// <param name="font"></param>
		public virtual void SetFont(FontFamily font)
        {
            _font = font;
            this.UpdateFont();
        }

        /// <summary>
        /// updates the font if this label has already been created
        /// </summary>
        protected virtual void UpdateFont()
        {
            if (_label != null)
            {
                _label.SetFont(ResolveFontSize(), ResolveFont());
            }
        }

        /// <summary>
        /// resolves the font to use
        /// </summary>
        /// <returns></returns>
        protected FontFamily ResolveFont()
        {
            if (_font != null)
            {
                return _font;
            }
            else
            {
                // Accent styles get the accent font unless SetFont gave an explicit one.
                if (ButtonStyle == CPIconButtonStyle.Accent || ButtonStyle == CPIconButtonStyle.AccentSmall)
                {
                    return this.SizingGuide.AccentFont;
                }
                else
                {
                    return this.SizingGuide.Font;
                }               
            }
        }

        /// <summary>
        /// resolves the font size
        /// </summary>
        /// <returns></returns>
        protected float ResolveFontSize()
        {
            if (_overrideFontSize > 0f)
            {
                return _overrideFontSize;
            }
            else
            {
                return SizingGuide.FontSize;
            }
        }

        /// <summary>
        /// can override the padding between the icon and label
        /// </summary>
		public double OverrideIconLabelPadding { get; set; }

		/// <summary>
		/// resolves the padding between the icon and label taking the override value into account
		/// </summary>
		public double IconLabelPadding
        {
            get
            {
                // With no text there is nothing to pad against, so no gap is left after the icon.
                if (HasText == false)
                {
                    return 0;
                }
                if (OverrideIconLabelPadding >= 0)
                {
                    return OverrideIconLabelPadding;
                }
                else
                {
                    return SizingGuide.IconLabelPadding;
                }
            }
        }

        /// <summary>
        /// returns the label to layout from the layout method
        /// </summary>
		protected virtual CPLabel LabelToLayout { get { return _label; } }

		/// <summary>
		/// lays out the button
		/// </summary>
		/// <param name="w"></param>
		/// <param name="h"></param>
		protected override void LayoutButton(double w, double h)
        {
            if (LayoutAsLabel)
            {
                // Half the horizontal inset goes on the left; the sizing step counts the full
                // inset.
                double x = this.HInset / 2;

                var labelTw = this.ActualCalculatedWidth;
                double lw = 0;
                double lh = 0;

                if (HasText)
                {
                    CPLabel lbl = LabelToLayout;
                    lbl.CalculateSizeToFit();
                    lw = lbl.GetCalculatedWidth();
                    lh = lbl.GetCalculatedHeight();
                }

                // Measures on demand if layout runs before CalculateSizeToFit has produced a
                // width.
                if (labelTw == 0)
                {
                    this.CalculateSizeToFit();
                    labelTw = this.ActualCalculatedWidth;
                }

                SetNeedsTooltip(false);

                // Spare width centres the content; a shortfall is taken off the label and turns on
                // the tooltip. Example: w 80 against needed 100 gives dw -20, so the label loses
                // 20.
                if (w != labelTw)
                {
                    double dw = w - labelTw;

                    double split = dw / 2;

                    if (split > 0)
                    {
                         x += split;
                    } else
                    {
                        SetNeedsTooltip(true);
                        lw += dw;
                    }
                }

                if (DisplayIconRightOfText == false)
                {
                    if (HasIcon)
                    {
                        x += IconEdgePadding;
                        LayoutIcon(x, h);
                        x += IconSize + IconLabelPadding;
                    }
                    else if (PlaceDropDownOnLeftSide == true)
                    {
                        // A left-side arrow lays itself out inside LayoutLabel, so here only the
                        // icon edge padding is reserved.
                        x += IconEdgePadding;
                    } else
                    {
                        x += LabelEdgePadding;
                    }
                    LayoutLabel(x, (h / 2) - (lh / 2), w, h);
                }
                else
                {
                    x += LabelEdgePadding;
                    LayoutLabel(x, (h / 2) - (lh / 2), w, h);
                }
            }
            else
            {
                base.LayoutButton(w, h);
            }
        }

        /// <summary>
        /// if true, the drop down will be placed on the left instead of the right
        /// </summary>
        public bool PlaceDropDownOnLeftSide { get; set; }

        /// <summary>
        /// lays out the label
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="w"></param>
        /// <param name="h"></param>
        protected virtual void LayoutLabel(double x, double y, double w, double h)
        {
            double lw = 0;
            double lh = 0;

            CPLabel lbl = LabelToLayout;

            if (HasText)
            {
                lh = lbl.GetCalculatedHeight();
                lw = lbl.GetCalculatedWidth();
            }

            bool testHasDropdown = HasDropDown;

            // A left-side arrow is laid out first and its flag cleared so the right-side step
            // below skips it.
            if (testHasDropdown && CanLayoutDropDown && PlaceDropDownOnLeftSide == true)
            {
                testHasDropdown = false;
                // we're reserving space from the left...
                x = LayoutLabelDropDown(x, y, lw, lh, h);
                x += DropDownSize;
                x += AdditionalDropDownIndicatorSpacing;
            }

            // Caps the label so it, plus the trailing arrow and notification spacing, fits inside
            // w.
            lw = this.ResolveLabelWidth(x, w, lw, testHasDropdown);

            // Kept so subclasses can read where the label ended up after layout.
            LabelLeft = x;
            LabelWidth = lw;

            if (lbl != null)
            {
                MeasureView(lbl, x, y, lw, lh, LabelOpacity);
            }
            x += lw;

            if (DisplayIconRightOfText == true && HasIcon == true)
            {
                x += IconLabelPadding;
                LayoutIcon(x, h);
                x += IconSize;
            }

            // Overrides must return the next x, or the arrow and soft notification overlap the
            // extra content.
            x = this.LayoutAdditionalContent(x, h);            

            if (testHasDropdown && CanLayoutDropDown == true)
            {
                x += AdditionalDropDownIndicatorSpacing;
                x = LayoutLabelDropDown(x, y, lw, lh, h);
                x += DropDownSize;
            }

            this.LayoutSoftNotification(x, h);
        }

        /// <summary>
        /// layout the drop down for the label view
        /// </summary>
        /// <param name="x"></param>
        /// <param name="labelTop"></param>
        /// <param name="labelWidthXOffset"></param>
        /// <param name="labelHeight"></param>
        /// <param name="h"></param>
        /// <returns></returns>
		protected virtual double LayoutLabelDropDown(double x, double labelTop, double labelWidthXOffset, double labelHeight, double h)
        {
            // Centres the arrow on the label line; the third argument passes the full height h.
            LayoutDropDown(x, labelTop + (labelHeight / 2) - (DropDownSize / 2), h);
            return x;
        }

        /// <summary>
        /// when false the drop down is not laid out even if available
        /// </summary>
		protected virtual bool CanLayoutDropDown { get { return true; } }

		/// <summary>
		/// gets the right side spacing of the label used when determining finding a max with of a label
		/// </summary>
		/// <param name="hasDropDown"></param>
		/// <returns></returns>
		protected double GetLabelRightSideSpacing(bool hasDropDown)
        {
            // Matches the trailing widths in CalcDropDownWidth plus the soft notification, so
            // sizing and clamping agree.
            double endSpacing = TotalSoftNotificationSize;
            if (hasDropDown == true)
            {
                endSpacing += (AdditionalDropDownIndicatorSpacing) + DropDownSize + IconEdgePadding;
            }
            else
            {
                endSpacing += LabelEdgePadding;
            }
            return endSpacing;
        }

        /// <summary>
        /// resolves the label width
        /// </summary>
        /// <param name="x"></param>
        /// <param name="w"></param>
        /// <param name="lw"></param>
        /// <param name="hasDropDown"></param>
        /// <returns></returns>
		protected double ResolveLabelWidth(double x, double w, double lw, bool hasDropDown)
        {
            double endSpacing = GetLabelRightSideSpacing(hasDropDown);

            // Clamped at zero so a very narrow button gives an empty label rather than a negative
            // width.
            var maxW = Math.Max(0, w - (x + endSpacing));

            if (lw > maxW)
            {
                lw = maxW;
            }
            return lw;
        }

        /// <summary>
        /// gets or sets label left after layout
        /// </summary>
        protected double LabelLeft { get; set; }

		/// <summary>
		/// gets or sets layout label width
		/// </summary>
		protected double LabelWidth { get; set; }

		/// <summary>
		/// tries to set if needs a tooltip
		/// </summary>
		/// <param name="val"></param>
		protected void SetNeedsTooltip(bool val)
        {
            _needsTooltip = val;
        }

        /// <summary>
        /// test override condition to override the opacity of the label
        /// </summary>
        public virtual double OverrideLabelOpacity { get; set; }

		/// <summary>
		/// resolves the opacity for te label based on conditions and overrides
		/// </summary>
		protected virtual double LabelOpacity
        {
            get
            {
                // Zero, the default, means no override; any positive value replaces the
                // state-based opacity.
                if (this.OverrideLabelOpacity > 0)
                {
                    return this.OverrideLabelOpacity;
                }
                else
                {
                    return this.ResolveOpacity(RestOpacity, true);
                }
            }
        }

        /// <summary>
        /// test override condition to override the opacity of the icon
        /// </summary>
        public virtual double OverrideIconOpacity { get; set; }

		/// <summary>
		/// gets the icon opacity
		/// </summary>
		protected override double IconOpacity
        {
            get
            {
                if (OverrideIconOpacity  > 0)
                {
                    return OverrideIconOpacity;
                }

                return base.IconOpacity;
            }
        }

        private CPLabel _countLabel;

		/// <summary>
		/// lays out any additional content after the main label. when overridden, remember to return the next layout x value...
		/// </summary>
		/// <param name="x"></param>
		/// <param name="h"></param>
		/// <returns></returns>
		protected virtual double LayoutAdditionalContent(double x, double h)
        {
            if (_countLabel != null)
            {
                // The count badge is spaced like an icon from the label, matching the width added
                // in CalculateSizeToFit.
                x += this.IconLabelPadding;

                _countLabel.CalculateSizeToFit();
                double lw = _countLabel.GetCalculatedWidth();
                double lh = _countLabel.GetCalculatedHeight();

                MeasureView(_countLabel, x, (h / 2) - (lh / 2), lw, lh, LabelOpacity);
                x += lw;
            }
            return x;
        }

        /// <summary>
		/// test as we only want the tooltip if needed when the label has full text by default
		/// </summary>
		public bool DisableTooltip { get; set; }

		/// <summary>
		/// test condition
		/// </summary>
		protected override bool SupportsTooltips
        {
            get
            {
                if (DisableTooltip)
                {
                    return false;
                }

                // this is to gain control over when a tooltip should show, overrides the supports tooltip.
                if (_needsTooltip == true)
                {
                    return true;
                }
                return base.SupportsTooltips;
            }
        }

        /// <summary>
        /// by default, uses the accent icon size when styled for accent buttons...
        /// </summary>
        public override double IconSize
        {
            get
            {
                if (OverrideIconSize > 0)
                {
                    return OverrideIconSize;
                }

                if (ButtonStyle == CPIconButtonStyle.Accent || ButtonStyle == CPIconButtonStyle.AccentSmall || ButtonStyle == CPIconButtonStyle.Bordered)
                {
                    return this.SizingGuide.AccentIconSize;
                } else
                {
                    return base.IconSize;
                }
                
            }
        }

        /// <summary>
        /// resolves a tooltip if necessary
        /// </summary>
        protected override CPViewBase ResolveTooltipContent()
        {
            // Base tooltip content wins; the clipped-text tooltip is used only when the base
            // offers none.
            if (base.SupportsTooltips)
            {
                return base.ResolveTooltipContent();
            }
            else
            {
                if (_needsTooltip == true)
                {
                    var tt = this.ResolveTooltipString();
                    if (CPStringUtility.IsNullOrEmpty(tt) == false)
                    {
                        return new CPLabelTooltip(ContextId, tt, null, null);
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// returns the label text by default as it has changed
        /// </summary>
        /// <returns></returns>
        protected virtual string ResolveTooltipString()
        {
            if (_label != null)
            {
                return _label.GetText();
            }
            return null;
        }

       /// <summary>
       /// layout as label when there is text
       /// </summary>
		protected virtual bool LayoutAsLabel { get { return HasText; } }

		protected double _calcBw = 0;

		/// <summary>
		/// calculates the size of the view
		/// </summary>
		public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();

            // Reset each pass so an earlier measure never leaks into a button that now lays out as
            // an icon.
            _calcBw = 0;

            if (this.LayoutAsLabel)
            {
                if (HasText)
                {
                    CPLabel lbl = LabelToLayout;

                    lbl.CalculateSizeToFit();
                    _calcBw = lbl.GetCalculatedWidth();
                }

                _calcBw += this.HInset;

                if (HasIcon)
                {
                    _calcBw += this.IconEdgePadding;
                    _calcBw += IconSize;
                    _calcBw += IconLabelPadding;
                }
                else
                {
                    _calcBw += this.LabelEdgePadding;
                }

                // Adds the arrow room, or the right edge padding when there is no arrow.
                _calcBw += CalcDropDownWidth();
                _calcBw += TotalSoftNotificationSize;
            }
            else
            {
                _calcBw = this.CalcWidth() + TotalSoftNotificationSize;
            }

            if (_countLabel != null)
            {
                _countLabel.CalculateSizeToFit();
                _calcBw += _countLabel.GetCalculatedWidth() + IconLabelPadding;
            }

            // Subclasses can widen the result; the base returns the sum unchanged.
            _calcBw = this.EnsureCalcW(_calcBw);
        }

        /// <summary>
        /// returns the width required by the drop down
        /// </summary>
        /// <returns></returns>
        protected double CalcDropDownWidth()
        {
            double w = 0;

            if (HasDropDown)
            {
                w += AdditionalDropDownIndicatorSpacing;
                w += DropDownSize;
                w += IconEdgePadding;
            } else
            {
                w += LabelEdgePadding;
            }


            return w;
        }

        /// <summary>
        /// override to change calculated width based ont he implementation
        /// </summary>
        /// <param name="calw"></param>
        /// <returns></returns>
		protected virtual double EnsureCalcW(double calw)
        {
            // The base ignores calw and returns the field, which holds the same value when called
            // from CalculateSizeToFit.
            return _calcBw;
        }

        /// <summary>
        /// returns the spacing between the label and an optional dropdown
        /// </summary>
        protected virtual double AdditionalDropDownIndicatorSpacing
        {
            get
            {
                return DefaultDropDownIndicatorSpacing;
            }
        }

        /// <summary>
        /// default override for the additional drop down indicator spacing (as there was an amall change)
        /// </summary>
        public double DefaultDropDownIndicatorSpacing { get; set; }

        /// <summary>
        /// calculates the icon-only width, without the soft notification
        /// </summary>
        /// <returns></returns>
		protected virtual double CalcWidth()
        {
            return base.GetCalculatedWidth() - TotalSoftNotificationSize;
        }

        /// <summary>
        /// resolves width from text or calculated bw
        /// </summary>
        protected virtual double ActualCalculatedWidth
        {
            get
            {
                if (HasText == true && IsFixedWidth == true)
                {
                    // Uses the content width, not the fixed minimum, so centring in LayoutButton
                    // works from the real content size.
                    return _calcBw;
                }

                return GetCalculatedWidth();
            }
        }

        /// <summary>
        /// gets the calculated width
        /// </summary>
        /// <returns></returns>
		public override double GetCalculatedWidth()
        {
            if (HasText)
            {
                if (IsFixedWidth)
                {
                    // A fixed-width button never gets narrower than the theme width but grows for
                    // longer text.
                    return Math.Max(CurrentTheme.FixedButtonWidth, _calcBw);
                }
                return _calcBw;
            }
            // A measured width is still used without text, such as an icon with a count badge.
            if (_calcBw > 0)
            {
                return _calcBw;
            }
            return base.GetCalculatedWidth();
        }

        /// <summary>
        /// gets or sets the a11y name, also updates the label...
        /// </summary>
		public override string AccessibilityName
        {
            get
            {
                return base.AccessibilityName;
            }
            set
            {
                base.AccessibilityName = value;
                if (_label != null)
                {
                    // The label's name is derived from the button's, overriding any name taken
                    // from its text.
                    _label.AccessibilityName = "label_" + value;
                }
            }
        }

        /// <summary>
        /// overrides to string to return name and label if available
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            string lbl = Label?.Text;

            return string.Format("{0} ('{1}')", GetType().Name, lbl);
        }

        /// <summary>
        /// sets an adorner value to the left of the dropdown
        /// </summary>
        /// <param name="count"></param>
        public void SetAdornerCount(int count)
        {
            // Any negative count removes the badge; zero still shows "0".
            if (count < 0)
            {
                if (_countLabel != null)
                {
                    this.RemoveSubview(_countLabel);
                    _countLabel = null;
                    // Only removal triggers a size change; callers adding or changing a count must
                    // re-measure themselves.
                    this.TriggerSizeChanged();
                }
            }
            else
            {
                if (_countLabel == null)
                {
                    _countLabel = new CPLabel(ContextId);
                    _countLabel.SetFont(CurrentTheme.ResolveStepDownFontSize(SizingGuide.FontSize), CurrentTheme.RegularFont);
                    this.AddSubview(_countLabel);
                }
                _countLabel.SetText(count.ToString());
            }
        }

		/// <summary>
		/// resolves the shadow width for non bordered buttons
		/// </summary>
		/// <param name="w"></param>
		/// <returns></returns>
		protected override double ResolveShadowAndBackgroundWidth(double w)
		{
			// The inset is margin outside the drawn background, so the shadow and background
			// exclude it.
			return w - HInset;
		}
	}
}
