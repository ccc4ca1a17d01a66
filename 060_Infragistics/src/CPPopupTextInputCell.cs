/*
 * A cell with a text box and a link button on its right edge. The button is enabled only while the
 * box holds text, and clicking it passes the current text to the buttonClicked callback. Every
 * text change re-checks the button state and calls TriggerSizeChanged, so SizeChanged lays the
 * button and the box out again. The reported width comes from the hint text's measured width, not
 * the typed text.
 */
namespace Infragistics
{
    public class CPPopupTextInputCell : CPPopupListViewCellBase
    {
        CPIconLabelButton _button;
        CPDialogTextBox _textbox;
        CPLabel _measureLabel;

        public CPPopupTextInputCell( string contextId, string text, string hintText, string buttonText, ObjectBlock buttonClicked, string identifier) : base(contextId, identifier)
        {
            _button = new CPIconLabelButton(contextId, CPTheme.ButtonGuideStyleLarge, CPIconButtonStyle.StandardLink);
            _button.SetText(buttonText);
            _button.Disable();
            _button.AddClickHandler((double x, double y) => 
            {
                // A null callback makes the click do nothing.
                buttonClicked?.Invoke(_textbox.GetText());
            });
            AddSubview(_button);

            _textbox = new CPDialogTextBox(contextId, false, CPTheme.ItemGuideStyleLarge, "inputText");
            _textbox.UseBorder = false;
            _textbox.UseShadow = false;
            _textbox.SupportsHoverBackground = false;
            _textbox.SetCornerRadius(0);
            _textbox.SetText(text);
            // The button's starting state follows the initial text: enabled only when it is not
            // null or empty.
            if (!CPStringUtility.IsNullOrEmpty(_textbox.GetText())) {
                _button.Enable();
            }
            _textbox.SetHintText(hintText);
            _textbox.EnsureStates();
            _textbox.RegisterGotFocus(() => {
            });
            _textbox.RegisterLostFocus(() => {
            });
            _textbox.RegisterTextChanged(() => 
            {
                TextChanged();
            });
            AddSubview(_textbox);

            var guide = CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleLarge);
            _measureLabel = new CPLabel(contextId);
            _measureLabel.SetFont(SizingGuide.FontSize, CurrentTheme.RegularFont);
            // The label holds only the hint text and is used just for width measurement.
            _measureLabel.SetText(hintText);
        }

        protected override bool HandlesUIInteraction() {
            return false;
        }

        public string GetText() {
            return _textbox.GetText();
        }

        void TextChanged() {
            if (!CPStringUtility.IsNullOrEmpty(_textbox.GetText())) {
                _button.Enable();
            }
            else {
                _button.Disable();
            }
            TriggerSizeChanged();
        }

        public override double GetCalculatedWidth() {

            // Example: hint text 120, button 60 and Padding40 40 give a width of 220, however long
            // the typed text is.
            _measureLabel.CalculateSizeToFit();
            _button.CalculateSizeToFit();
            return _measureLabel.GetCalculatedWidth() + _button.GetCalculatedWidth() + CurrentTheme.Padding40;
        }

        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);

            _button.CalculateSizeToFit();
            double bw = _button.GetCalculatedWidth();
            double bh = _button.GetCalculatedHeight();
            // The button sits against the right edge and is vertically centered. When it is
            // disabled, it is drawn at the theme's disabled opacity through MeasureView's opacity
            // argument.
            MeasureView(_button, w - bw, h / 2 - bh / 2, bw, bh, _button.IsDisabled() ? CurrentTheme.DisabledOpacity : 1);

            _textbox.CalculateSizeToFit();
            // The text box fills the full height and all the width left of the button.
            MeasureView(_textbox, 0, 0, w - bw, h);
        }  
    }
}
