/*
 * Shows a notification with a bold title, an optional message and a close button, all drawn in a
 * foreground color worked out from the background color. CalculateSizeToFit measures the labels
 * and wraps any label wider than the theme's maximum tooltip width minus the edge padding. It
 * stores the resulting widths and heights in fields. SizeChanged lays out the subviews from those
 * stored values, and measures first if the title width is still zero. A click on the view or on
 * the close button closes the popup through the context's popup manager, using PopupId.
 */
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    public class CPNotificationMessageView : CPInteractionView
    {
        private CPLabel _messageLabel;
        private CPLabel _titleLabel;
        private CPIconLabelButton _closeButton;
        private string _url;
        /// <summary>
        /// Nothing in this class assigns it, so the caller must set it before any close, because
        /// Close hands it to the popup manager.
        /// </summary>
        public string PopupId;
        /// <summary>
        /// These hold the results of CalculateSizeToFit, and SizeChanged lays out from them. The
        /// message values stay zero when there is no message label, so the size formulas still
        /// hold.
        /// </summary>
        private double _calcH = 0;
        private double _calcW = 0;
        private double _mlw = 0;
        private double _mlh = 0;
        private double _titlelw = 0;
        private double _titlelh = 0;
        private double _edgePadding;
        private double _lineSpacinig;

        public CPNotificationMessageView(string contextId, string title, string message, string url, System.Windows.Media.Color color)
            : base(contextId)
        {

            this.SetBackgroundColor(color);
            // The background color goes through its int form to pick a contrasting foreground
            // color, which the labels and the close icon share.
            var fgColor = ColorUtility.ConvertToNative(ColorUtility.ResolveForgroundColorForColor(ColorUtility.ConvertToInt(color)));
            _titleLabel = new CPLabel(ContextId);
            _titleLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.BoldFont);
            _titleLabel.SetText(title);
            _titleLabel.SetTextColor(fgColor);
            this.AddSubview(_titleLabel);

            if (message != null)
            {
                _messageLabel = new CPLabel(ContextId);
                _messageLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
                _messageLabel.SetText(message);
                _messageLabel.SetTextColor(fgColor);
                this.AddSubview(_messageLabel);
            }

            _url = url;

            _lineSpacinig = CurrentTheme.Padding5;
            _edgePadding = this.NativeUIUtility.Utility().Densify(15);
            _closeButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Standard);
            _closeButton.SetColor(fgColor);
            _closeButton.SetIcon(UIPathIcons.Icons().GetEMCloseIcon());
            _closeButton.AddClickHandler(new PointExecutionBlock((x, y) => { this.Close(); }));
            UIUtility.SetAccessibilityName(_closeButton, "close");
            this.AddSubview(_closeButton);
        }


        private void Close()
        {
            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
        }

        /// <summary>
        /// A click anywhere on the notification body also closes it, after the base class has
        /// handled the click.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);

            this.Close();
        }

        public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();
            var edgePad = _edgePadding * 2; // pad on left and right
            var maxwidth = CurrentTheme.MaxTooltipWidth;
            var availWidth = maxwidth - edgePad;
            double extraH = 0;

            _titlelw = 0;
            _titlelh = 0;

            _titleLabel.CalculateSizeToFit();
            _titlelw = _titleLabel.GetCalculatedWidth();
            // Wrapping is turned on only when needed. For example, with a maximum width of 300 and
            // an edge padding of 15, the available width is 270, and a title that measures 320 is
            // remeasured wrapped at 270.
            if (_titlelw > availWidth)
            {
                _titleLabel.SetTextWrapping(true);
                _titleLabel.CalculateSizeToFit(availWidth);
                _titlelw = _titleLabel.GetCalculatedWidth();
            }

            _titlelh = _titleLabel.GetCalculatedHeight();

            // if we actually have a message label text
            if (_messageLabel != null)
            {
                _messageLabel.CalculateSizeToFit();
                _mlw = _messageLabel.GetCalculatedWidth();
                if (_mlw > availWidth)
                {
                    _messageLabel.SetTextWrapping(true);
                    _messageLabel.CalculateSizeToFit(availWidth);
                    _mlw = _messageLabel.GetCalculatedWidth();

                }

                _mlh = _messageLabel.GetCalculatedHeight();

                // Line spacing is added only when a message exists, to separate it from the title,
                // and SizeChanged offsets the message by the same amount.
                extraH = extraH + _lineSpacinig;
            }

            // Height is title + message + top and bottom padding + optional spacing. For example,
            // 20 + 40 + 30 + 5 gives 95.
            _calcH = _mlh + _titlelh + _edgePadding * 2 + extraH;
            // The close button's height is reserved as extra width, because SizeChanged places the
            // button as a square at the right edge.
            _calcW = (Math.Max(_titlelw, _mlw)) + _edgePadding * 2 + _closeButton.GetCalculatedHeight();
        }


        public override double GetCalculatedWidth()
        {
            return _calcW;
        }


        public override double GetCalculatedHeight()
        {
            return _calcH;
        }


        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // A zero title width means no measure has run yet, so the stored sizes are filled in
            // before they are used.
            if (_titlelw == 0)
            {
                this.CalculateSizeToFit();
            }

            double padl = _edgePadding;
            double padt = padl;

            _closeButton.CalculateSizeToFit();
            var closebuttonSize = _closeButton.GetCalculatedHeight();
            // The close button is a square flush with the right edge and centered vertically.
            MeasureView(_closeButton, w - (closebuttonSize), (h / 2)-(closebuttonSize / 2) , closebuttonSize, closebuttonSize, ResolveOpacity(1, true));

            MeasureView(_titleLabel, _edgePadding, padt, _titlelw, _titlelh);

            // The message top equals the edge padding plus the title height plus the line spacing,
            // which matches the height formula in CalculateSizeToFit.
            padt = padt + _titlelh + _lineSpacinig;

            if (_messageLabel != null)
            {
                MeasureView(_messageLabel, _edgePadding, padt, _mlw, _mlh);
            }
        }
    }
}
