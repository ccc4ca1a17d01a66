/*
 * A header cell shows a bold wrapping title, an optional subtitle below a thin divider, an
 * optional back arrow on the left and a row of label buttons on the right. The cell is disabled
 * and not focusable. CalculateSizeToFit stores a height built from theme constants, which the
 * calculated-size getters return. LayoutContent places the back button and works out the text
 * area. TextLabelAreaChanged then lays out the right buttons inward from the right edge and
 * returns the narrower width left for the title and subtitle. The separator appears when
 * ShowSeparator is set or a subtitle exists.
 */
using System;

using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
    /**
     * A grid cell with a modal style header label and divider at the top
     */
    public class CPModalHeaderLabel : CPGridViewItemCell
    {
        CPViewBase _sep;
        double _sepSize;

        PointExecutionBlock _backPressedBlock;
        CPIconButton _backButton;

        CPList _rightButtons;

        public CPModalHeaderLabel(string contextId, string identifier, string titleText, string subText, PointExecutionBlock backPressedBlock, CPList rightButtons) : base(contextId, CPTheme.ButtonGuideStyleLarge, identifier)
        {
            IsFocusable = false;
            // A negative value makes LayoutContent fall back to the theme's modal padding for the
            // current width.
            CustomPadding = -1;

            _backPressedBlock = backPressedBlock;
            _rightButtons = rightButtons;

            //Separator
            _sep = new CPViewBase(ContextId);
            _sep.SetBackgroundColor(CurrentTheme.DividerColor.Native);
            AddSubview(_sep);

            _sepSize = NativeUIUtility.Utility().Densify(1);

            IgnoreDisabledOpacity = true;
            Disable();
            //never round the corners on the header
            SetCornerRadius(0);
            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            TextLabel.SetText(titleText);
            
            TextLabel.SetTextWrapping(true);

            TextLabel.SetFont(CurrentTheme.FontSizeH2, CurrentTheme.BoldFont);

            SubTextLabel.SetText(subText);

            SubTextLabel.SetTextWrapping(true);

            SubTextLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);

            _backButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Standard);

            _backButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());

            // With no handler the arrow is still added as a subview but hidden, so
            // SetBackPressedAction can reveal it later.
            if (_backPressedBlock == null)
            {
                _backButton.IsHidden = true;
            }
            else
            {
                _backButton.AddClickHandler(_backPressedBlock);
            }

            UIUtility.SetAccessibilityName(_backButton, "headerBackButton");

            AddSubview(_backButton);

            if (_rightButtons != null)
            {
                for (int i = 0; i < _rightButtons.Count; i++ )
                {
                    // Each right button must be a CPIconLabelButton, since the cast throws for any
                    // other type. They are only added here; TextLabelAreaChanged positions them.
                    CPIconLabelButton button = (CPIconLabelButton)_rightButtons[i];

                    AddSubview(button);
                }
            }
        }

        public CPModalHeaderLabel(string contextId, string identifier, string titleText, string subText) : this(contextId, identifier, titleText, subText, null, null)
        {

        }

        /// <summary>
        /// Adds the handler to the back button instead of swapping one out, shows the button and
        /// lays out the cell again so the title moves right to make room.
        /// </summary>
        public void SetBackPressedAction(PointExecutionBlock block)
        {
            _backButton.AddClickHandler(block);
            _backButton.IsHidden = false;

            LayoutCell();
        }

        public bool ShowSeparator { get; set; }

        double _calcW;
        double _calcH;

        /// <summary>
        /// The height is the theme header height, plus the separator thickness when the separator
        /// shows, plus one LargeHitSize row when there is a subtitle. The width is stored as given,
        /// so the no-argument overload yields width 0.
        /// </summary>
        public virtual void CalculateSizeToFit(double limitWidth)
        {
            _calcW = limitWidth;
            _calcH = CurrentTheme.HeaderHeight;

            if (ShouldShowSeparator())
            {
                _calcH += _sepSize;
            }

            if (HasSubtitle())
            {
                _calcH += CurrentTheme.LargeHitSize;
            }
        }

        public override void CalculateSizeToFit()
        {
            CalculateSizeToFit(0);
        }

        private bool HasSubtitle()
        {
            return SubTextLabel != null && !CPStringUtility.IsNullOrEmpty(SubTextLabel.GetText());
        }

        public override double GetCalculatedWidth()
        {
            return _calcW;
        }

        public override double GetCalculatedHeight()
        {
            return _calcH;
        }

        public double CustomPadding { get; set; }

        protected override double LayoutContent(double w, double h, bool callLayoutMethods)
        {
            double padding = CustomPadding >= 0 ? CustomPadding : CurrentTheme.ResolvePaddingForModal(w);

            double textLabelX = 0;

            if (!_backButton.IsHidden)
            {
                double buttonSize = SizingGuide.ButtonGuide.Size;

                // The back button takes a slot as wide as the padding or the button, whichever is
                // larger. When the padding is larger the button is centred in it: padding 24 and
                // button 16 give a 24 slot, xOff 4, text starting at 24, and w reduced by 48.
                double buttonWidth = Math.Max(padding, buttonSize);
                double xOff = 0;

                //magic xOff calculation. In some cases the button fits in, in some cases it doesn't.
                if (padding > buttonSize)
                {
                    xOff = (padding - buttonSize) / 2;
                }

                ContentContainer.MeasureView(_backButton, xOff, (CurrentTheme.HeaderHeight / 2) - (buttonSize / 2), buttonSize, buttonSize, ResolveOpacity(RestOpacity, true));

                textLabelX = buttonWidth;

                w -= buttonWidth + padding;
            }
            else
            {
                // Without the back button the text is inset by the padding on both sides.
                textLabelX = padding;
                w -= (padding * 2);
            }

            if (ShouldShowSeparator())
            {
                // The separator sits right under the header band and spans the text area before
                // the right buttons narrow it.
                MeasureView(_sep, textLabelX, CurrentTheme.HeaderHeight, w, _sepSize);
            }

            // The right buttons are placed first, and the width they leave is used for both the
            // title and the subtitle.
            double newW = TextLabelAreaChanged(textLabelX, 0, w, h);

            if (w != newW)
            {
                w = newW;
            }

            double calcMaxTextHeight = TextLabel.CalculateSize(w, CurrentTheme.HeaderHeight);

            double labelTopOffset = AlignTextToTop ? 0 : (CurrentTheme.HeaderHeight - calcMaxTextHeight) / 2;

            CurrentLabelTop = labelTopOffset;

            ContentContainer.MeasureView((UIElement)TextLabel, textLabelX, labelTopOffset, w, calcMaxTextHeight, CurrentTheme.RestOpacity);

            if (HasSubtitle())
            {
                // The subtitle band starts below the header and separator and is LargeHitSize
                // tall, with the label centred vertically inside it.
                double subTextTopOffset = CurrentTheme.HeaderHeight + _sepSize;

                double calcMaxSubTextHeight = SubTextLabel.CalculateSize(w, CurrentTheme.LargeHitSize);

                ContentContainer.MeasureView(SubTextLabel, textLabelX, subTextTopOffset + (CurrentTheme.LargeHitSize - calcMaxSubTextHeight) / 2, w, calcMaxSubTextHeight, CurrentTheme.RestOpacity);
            }

            return w;
        }

        private bool ShouldShowSeparator()
        {
            return ShowSeparator || HasSubtitle();
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            Boolean isSmallArea = CurrentTheme.IsSmallArea(w);

            if (_rightButtons != null)
            {
                double buttonSize = SizingGuide.ButtonGuide.Size;
                double totalWidth = 0;

                for (int i = 0; i < _rightButtons.Count; i++)
                {
                    CPIconLabelButton button = (CPIconLabelButton)_rightButtons[i];

                    double buttonWidth;
                    double buttonHeight;

                    // Buttons with text are sized to fit their content; icon-only buttons take the
                    // square ButtonGuide size.
                    if (button.GetText() != null && button.GetText().Length > 0)
                    {
                        button.CalculateSizeToFit();

                        buttonWidth = button.GetCalculatedWidth();
                        buttonHeight = button.GetCalculatedHeight();
                    }
                    else
                    {
                        buttonWidth = buttonSize;
                        buttonHeight = buttonSize;

                        if (isSmallArea && i == 0)
                        {
                            totalWidth = 0;
                        }
                    }

                    // Buttons are stacked from the right edge of the text area inward in list
                    // order, each centred in the header band.
                    double buttonYOffset = (CurrentTheme.HeaderHeight - buttonHeight) / 2;

                    totalWidth += buttonWidth;

                    ContentContainer.MeasureView(button, x + (w - totalWidth), buttonYOffset, buttonWidth, buttonHeight);

                    // A Padding10 gap follows every button, including the last, so the returned
                    // width loses that gap too. Taking Padding10 as 10, two 40-wide icon buttons
                    // in a 300 area at x 24 land at 284 and 234, and 200 remains.
                    totalWidth += CurrentTheme.Padding10;
                }

                w -= totalWidth;
            }

            return w;
        }
    }
}
