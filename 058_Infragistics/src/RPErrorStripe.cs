/*
 * Shows a rounded stripe with an icon, a wrapping message and, when an action is given, a button,
 * all colored from the theme's tooltip color. The constructor builds and styles the subviews once.
 * SizeChanged lays them out in one row: it first measures the label and button against the full
 * width to test whether everything fits side by side. If not, it pins the button to the right edge
 * and narrows the label to the space left.
 */
using Infragistics.ReportPlus.Resources;

namespace Infragistics
{
    public class RPErrorStripe: CPView
    {
        PathIconView _errorIconView;
        CPLabel _errorTextLabel;
        CPIconLabelButton _button;

        public RPErrorStripe(string contextId, PathIcon errorIcon, string errorText, string buttonText, ExecutionBlock buttonAction): base(contextId)
        {
            _errorIconView = new PathIconView(ContextId);
            _errorIconView.SetIcon(errorIcon);
            _errorIconView.OutlineOnly = false;
            AddSubview(_errorIconView);
            _errorTextLabel = new CPLabel(ContextId);
            _errorTextLabel.SetText(errorText);
            _errorTextLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _errorTextLabel.SetTextColor(ColorUtility.ConvertToNative(ColorUtility.ResolveForgroundColorForColor(CurrentTheme.TooltipColor.Color)));
            _errorTextLabel.SetTextWrapping(true);
            AddSubview(_errorTextLabel);

            // The button is created only when an action is supplied; otherwise _button stays null,
            // buttonText is ignored, and the layout code checks for null before using it.
            if (buttonAction != null)
            {
                _button = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.FillOutline);
                _button.SetText(buttonText);
                _button.SetBackgroundColor(CurrentTheme.TooltipColor.Native);
                _button.SetColor(CurrentTheme.ItemBackgroundColor.Native);
                _button.AddClickHandler((x, y) => { buttonAction?.Invoke(); });

                AddSubview(_button);
            }

            base.SetBackgroundColor(CurrentTheme.TooltipColor.Native);
            base.SetCornerRadius(CurrentTheme.ItemCornerRadius);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // A zero or negative size skips layout, so the subviews keep their previous frames.
            if (w <= 0 || h <= 0)
            {
                return;
            }

            var p1 = CurrentTheme.Padding15;
            var p2 = CurrentTheme.Padding20;
            var p3 = CurrentTheme.Padding10;

            // totalW starts with the left padding, the icon width and the gap after the icon; with
            // 15, 20 and 10 it starts at 45.
            var totalW = p1 + p2 + p3;

            // Measuring against the full width gives the label's widest layout, which the fit test
            // below compares against w.
            _errorTextLabel.CalculateSizeToFit(w);

            // Adds the label width plus the gap before the button; this gap is counted even when
            // there is no button.
            totalW += _errorTextLabel.GetCalculatedWidth() + p3;

            if (_button != null)
            {
                _button.CalculateSizeToFit();
                totalW += _button.GetCalculatedWidth();
            }

            // The icon is a p2-sized square, vertically centered, p1 from the left edge.
            MeasureView(_errorIconView, p1, (h - p2) / 2, p2, p2);
            var x = p1 + p2 + p3;

            // Fits case: with w 400 and totalW 45 + 200 + 10 + 80 = 335, the label and button
            // follow the icon left to right at their measured widths.
            if (totalW < w)
            {
                _errorTextLabel.CalculateSizeToFit(w);
                MeasureView(_errorTextLabel, x, (h - _errorTextLabel.GetCalculatedHeight()) / 2, _errorTextLabel.GetCalculatedWidth(), _errorTextLabel.GetCalculatedHeight());
                x += _errorTextLabel.GetCalculatedWidth() + p3;
                if (_button != null)
                {
                    MeasureView(_button, x, (h - _button.GetCalculatedHeight()) / 2, _button.GetCalculatedWidth(), _button.GetCalculatedHeight());
                }

            }
            else
            {
                // Overflow case: w2 is the right margin plus the button width, so the button's
                // right edge sits p3 from the cell edge. The label is then refit to w - x - w2 so
                // it wraps in the space between the icon and the button.
                double w2 = p3;
                if (_button != null)
                {
                    w2 += _button.GetCalculatedWidth();
                    MeasureView(_button, w - w2, (h - _button.GetCalculatedHeight()) / 2, _button.GetCalculatedWidth(), _button.GetCalculatedHeight());
                }
                _errorTextLabel.CalculateSizeToFit(w - x - w2);

                MeasureView(_errorTextLabel, x, (h - _errorTextLabel.GetCalculatedHeight()) / 2, _errorTextLabel.GetCalculatedWidth(), _errorTextLabel.GetCalculatedHeight());
            }
        }
    }
}
