/*
 * Wraps a themed multiline text view in a focusable, bordered, rounded container and exposes only
 * getting and setting its text, setting its hint and registering for text changes. SetText and
 * SetHintText take localization keys rather than literal text and localize them before they reach
 * the inner view.
 */
namespace Infragistics
{
    public class MLModelMultiLineTextBoxCell : CPFocusableTextView
    {
        CPMultilineTextView _textView;

        public MLModelMultiLineTextBoxCell(string contextId) : base(contextId)
        {
            TextViewInset = NativeUIUtility.Utility().Densify(5d);

            this.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);

            SetBorderWidth(this.CurrentTheme.BorderWidth1);
            this.SetCornerRadius(this.CurrentTheme.ItemCornerRadius);

            _textView = new CPMultilineTextView(this.ContextId);
            _textView.SetTextColor(this.CurrentTheme.ForegroundColor.Native);
            _textView.SetHintTextColor(this.CurrentTheme.HintTextColor.Native);
            _textView.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            _textView.SetFont((float)this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
            _textView.ClipToBounds = true;
            _textView.TextBoxPadding = this.CurrentTheme.Padding10;
            _textView.IsFocusable = true;

            CPTextViewManager.Register(_textView, null);
            this.SetTextView(_textView);
        }

        public string GetText()
        {
            return _textView.GetText();
        }

        /// <summary>
        /// The argument is treated as a localization key and localized, so literal user text should
        /// not be passed here.
        /// </summary>
        public void SetText(string localizationKey)
        {
            _textView.SetText(NativeEMLocalizeUtil.Localize(localizationKey));
        }

        public void SetHintText(string localizationKey)
        {
            _textView.SetHintText(NativeEMLocalizeUtil.Localize(localizationKey));
        }

        /// <summary>
        /// Forwards to the inner view, so the block fires on that view's text changes.
        /// </summary>
        public void RegisterTextChanged(ExecutionBlock textChangedBlock)
        {
            _textView.RegisterTextChanged(textChangedBlock);
        }
    }
}
