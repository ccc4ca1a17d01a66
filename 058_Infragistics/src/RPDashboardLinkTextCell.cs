/*
 * Shows an editable, right-aligned text field beside the cell's label for a link's display name.
 * Each edit is pushed at once to the CellAction stored in the cell's RPLinkingCellInfo data.
 * DataSet fills in a default text: the action's title if it has one, otherwise a localized phrase
 * chosen by the action type. It does this only while the user has not edited the text. Clicking
 * the cell or giving it focus moves focus into the text view and selects all of its text, so
 * typing replaces the current name.
 */
using System;

namespace Infragistics
{
    public class RPDashboardLinkTextCell : CPGridViewItemCell
    {
        /// <summary>
        /// Created in the constructor. ApplyFont still tests for null, because a virtual call made
        /// before the constructor body runs would find it unassigned.
        /// </summary>
        private CPTextView _textView;

        public RPDashboardLinkTextCell(string contextId, string sizingGuide, string identifier) : base(contextId, sizingGuide, identifier)
        {
            CapturesTabFocus = true;
            _textView = new CPTextView(this.ContextId);
            _textView.SetTextAlignment(System.Windows.TextAlignment.Right);
            _textView.SetTextColor(this.CurrentTheme.ForegroundColor.Native);
            // Every text change goes through TextValueChanged, so the bound model is updated on
            // each edit rather than only when focus is lost.
            _textView.RegisterTextChanged(() =>
            {
                TextValueChanged();
            });
            _textView.SetHintTextColor(this.CurrentTheme.HintTextColor.Native);
            this.ContentContainer.AddSubview(_textView);
            // Called after _textView is assigned, so the ApplyFont override reaches the text view
            // as well as the base label.
            EnsureFont();
            this.SetCornerRadius(0);
            this.SetCursor(CPCursors.Default);
        }

        protected override bool SupportsHighlightBackgroundView
        {
            get
            {
                return false;
            }
        }

        protected CPTextView TextView
        {
            get
            {
                return _textView;
            }
        }

        protected override void ApplyFont(float fontSize, System.Windows.Media.FontFamily font)
        {
            base.ApplyFont(fontSize, font);
            if (_textView != null)
            {
                _textView.SetFont(fontSize, font);
            }
        }
        protected override void DataSet()
        {
            RPLinkingCellInfo info = (RPLinkingCellInfo)this.Data;
            // Leaves the text alone once the user has typed (IsTextDirty), so re-binding the same
            // data does not overwrite their edit. Nothing is set until a target dashboard is
            // present.
            if (info.Dashboard != null && !_textView.IsTextDirty())
            {
                // A non-null title wins even when it is an empty string.
                if (info.Action.Title != null)
                {
                    _textView.SetText(info.Action.Title);
                    return;
                }

                // If the action type is neither Dashboard nor URL, this empty string is what gets
                // written.
                String text = "";
                if (info.Action.Type == Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.Dashboard)
                {
                    text = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OpenText) + " " + info.Dashboard.Title;
                }
                else if (info.Action.Type == Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.URL)
                {
                    text = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NavigateToURL);
                }

                _textView.SetText(text);
            } 
        }
        private void GiveTextFocus()
        {
            _textView.SetFocus();
            _textView.SelectAllText();
        }
        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            _textView.SetFocus();
            _textView.SelectAllText();
        }
        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            _textView.LostFocus();
            _textView.ClearFocus();
        }
        protected override void HandleClick(double x, double y)
        {
            GiveTextFocus();
        }
        /// <summary>
        /// Sends the current text as the first argument and null as the second; the views'
        /// callbacks cast the first argument to String.
        /// </summary>
        private void TextValueChanged()
        {
            ((RPLinkingCellInfo)this.Data).CellAction.Invoke(_textView.GetText(), null);
        }
        /// <summary>
        /// Shifts the text view right by the label's width plus Padding5 and returns that offset.
        /// For example, a label 80 wide with Padding5 = 5 gives offset 85, and the text view is
        /// placed at x + 85 with width w - 85.
        /// </summary>
        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {

            double offset = TextLabel.GetCalculatedWidth() + CurrentTheme.Padding5;
            w = w - offset;
            
            _textView.CalculateSizeToFit();
            this.ContentContainer.MeasureView(_textView, x + offset, 0, w, h, this.ResolveOpacity(1));
            return offset;
        }
        /// <summary>
        /// Puts the label at the left padding, centred vertically, and gives the text view the rest
        /// of the width minus three paddings. For example, w = 300, Padding20 = 20 and a label 60
        /// wide give a text view at x = 100 with width 300 - 60 - 60 = 180.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double side = CurrentTheme.Padding20;
            double calcH = TextLabel.CalculateSize(w);
            double calcW = TextLabel.GetCalculatedWidth();
            MeasureView(TextLabel, side, (h - calcH) / 2.0, calcW, calcH);

            double viewW = w - calcW - (side * 3);
            MeasureView(TextView, side * 2 + calcW, 0, viewW, h);
        }
    }
}
