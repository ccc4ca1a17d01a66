/*
 * A dismissible info banner cell. It shows an optional path icon on the left, wrapping text with
 * an optional action button in the center, and an optional close button on the right. Show stores
 * the content and sets the flags _hasIcon, _hasAction and _hasCloseButton. The left, center and
 * right layout overrides read those flags to place the subviews and to set whether each one is
 * hidden. GetPreferredHeight measures the text the same way to produce a height. Clicking close
 * runs the stored close block and then hides the whole banner.
 */
using System;
using System.Linq;
using System.Windows;

namespace Infragistics
{
    //* view class;
    public class WidgetBannerView : CPGridViewItemCell
    {
        public WidgetBannerView(string contextId)
            : base(contextId, CPTheme.ItemGuideStyleSmall, "widgetBanner")
        {
            // The action and close buttons start hidden. They are unhidden only by the center and
            // right layout passes, after Show has set their flags.
            this.SetCursor(CPCursors.None);
            this.SetCornerRadius(0);
            this.SetTextWrapping(true);

            this.SetBackgroundColor(this.CurrentTheme.InfoBackgroundColor.Native);

            _icon = new PathIconView(this.ContextId);
            _icon.IsHidden = true;
            this.AddSubview(_icon);

            this.TextLabel.SetTextAlignment(TextAlignment.Left);
            this.TextLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            this.TextLabel.SetTextColor(CurrentTheme.InfoBackgroundColor.Foreground.Native);

            _actionButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.None);
            _actionButton.IsHidden = true;
            _actionButton.SetFont(CurrentTheme.RegularFont);
            _actionButton.SetOverrideFontSize((float)CurrentTheme.FontSizeSecondary);
            _actionButton.SetColor(CurrentTheme.AccentColorTextOnly.Native);
            this.AddSubview(_actionButton);

            _closeButton = new CPIconButton(this.ContextId, CPTheme.ButtonGuideStyleTinyMouseOnly, CPIconButtonStyle.None);
            _closeButton.SetIcon(EMIcons.Icons().GetCloseIcon());
            _closeButton.SetIconColor(CurrentTheme.InfoBackgroundColor.Foreground.Native);
            _closeButton.IsHidden = true;
            // The caller's close block, if one is set, runs before the banner hides itself.
            _closeButton.AddClickHandler((x, y) =>
            {
                if (_closeBlock != null)
                {
                    _closeBlock.Invoke();
                }

                this.IsHidden = true;
            });
            this.AddSubview(_closeButton);
        }

        PathIconView _icon;
        CPIconButton _closeButton;
        ObjectBlock _actionBlock;
        CPIconLabelButton _actionButton;
        ExecutionBlock _closeBlock;
        /// <summary>
        /// These flags are written only by Show. The layout overrides and GetPreferredHeight read
        /// them to decide whether each area takes space.
        /// </summary>
        bool _hasIcon;
        bool _hasCloseButton;
        bool _hasAction;
        /// <summary>
        /// This flag stops Show from adding a second action click handler when it is called more
        /// than once. The one handler reads _actionBlock at click time, so later Show calls only
        /// swap the block.
        /// </summary>
        bool _actionHandlerAdded;

        /// <summary>
        /// A null icon leaves the left area empty, and an empty or null actionText hides the action
        /// button. The first call with a non-null secondaryTextAction adds the click handler to the
        /// button once, and that handler invokes the current _actionBlock.
        /// </summary>
        public void Show(PathIcon icon, string text, string actionText, ObjectBlock secondaryTextAction, bool allowClose, ExecutionBlock closeAction)
        {
            _icon.SetIcon(icon);
            _hasIcon = icon != null;

            this.TextLabel.SetText(text);

            // The button's visibility depends on the text, not the callback. A non-empty text with
            // a null callback still shows a button, and clicking it does nothing.
            _hasAction = !CPStringUtility.IsNullOrEmpty(actionText);
            _actionButton.SetText(actionText);
            _actionBlock = secondaryTextAction;
            if (secondaryTextAction != null && !_actionHandlerAdded)
            {
                _actionHandlerAdded = true;
                _actionButton.AddClickHandler((x, y) =>
                {
                    if (_actionBlock != null)
                    {
                        _actionBlock(_actionButton);
                    }
                });
            }

            // These values are only stored here. The close button's visibility is applied at the
            // next right-area layout.
            _closeBlock = closeAction;
            _hasCloseButton = allowClose;
        }

        protected override bool HandlesUIInteraction()
        {
            return false;
        }

        public override bool HasLeftContent
        {
            get { return _hasIcon; }
        }
        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            this.LayoutButton(_icon, false, false, x, guide);
        }

        public override bool HasRightContent
        {
            get { return _hasCloseButton; }
        }
        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            // If LayoutButton returns false, the base implementation lays out the right area
            // instead. In both cases the close button's visibility then follows the allowClose
            // value given to Show.
            if (!this.LayoutButton(_closeButton, VerticalAlignment.Top, false, true, index, x, guide))
            {
                base.LayoutRightContentArea(index, x, guide);
            }
            _closeButton.IsHidden = !_hasCloseButton;
        }

        /// <summary>
        /// The action button's fit width plus a Padding5 gap is reserved on the right, and the
        /// label is measured in the rest. Both are centered vertically in h. Example: w = 300,
        /// action fit width 60, gap 5, so actionW = 65 and the label gets 235. If the text measures
        /// 120 wide, the button starts at x + 125 with width 65.
        /// </summary>
        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            var labelGap = CurrentTheme.Padding5;

            double actionW = 0, actionH = 0;
            if (_hasAction)
            {
                _actionButton.CalculateSizeToFit();
                actionW = _actionButton.GetCalculatedWidth();
                actionH = _actionButton.GetCalculatedHeight();

                actionW += labelGap;
            }
            var labelW = w - actionW;
            TextLabel.CalculateSize(labelW);

            // Min clamps a label that measures wider than its budget, so the action button still
            // starts inside the budget.
            var calculatedW = Math.Min(TextLabel.GetCalculatedWidth(), labelW);
            var calculatedH = TextLabel.GetCalculatedHeight();
            MeasureView(TextLabel, x, (h - calculatedH) / 2, calculatedW, calculatedH, ResolveOpacity(RestOpacity, true));

            if (_hasAction)
            {
                MeasureView(_actionButton, x + calculatedW + labelGap, (h - actionH) / 2, actionW, actionH, ResolveOpacity(RestOpacity, true));
            }

            _actionButton.IsHidden = !_hasAction;
        }

        double GetIconSize()
        {
            return this.CurrentTheme.SmallIconSize;
        }

        /// <summary>
        /// The height is the larger of the small icon size and the wrapped text height, plus
        /// Padding10. The text width subtracts only the action button's fit width, with no gap.
        /// Example: icon 16, text 36, padding 10 gives 46.
        /// </summary>
        public double GetPreferredHeight(double width)
        {
            var iconHeight = GetIconSize();
            var padding = CurrentTheme.Padding10;

            double actionW = 0;
            if (_hasAction)
            {
                _actionButton.CalculateSizeToFit();
                actionW = _actionButton.GetCalculatedWidth();
            }

            this.TextLabel.CalculateSize(width - actionW);
            var textHeight = this.TextLabel.GetCalculatedHeight();

            return Math.Max(iconHeight, textHeight) + padding;
        }

        /// <summary>
        /// Lets code outside the cell call MarkSizeDirty on it.
        /// </summary>
        public void DirtySize()
        {
            this.MarkSizeDirty();
        }
    }

    //* model;
    public class WidgetErrorState
    {
        public WidgetErrorState(string errorMsg)
        {
            this.ErrorMessage = errorMsg;
        }

        public string ErrorMessage { get; private set; }
    }
}
