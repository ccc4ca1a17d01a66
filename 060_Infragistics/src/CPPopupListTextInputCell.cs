/*
 * Edits a CPPopupListTextInputItem's text through a bordered text view. SetItem copies the item's
 * Text and HintText into the view. Events from the view flow back to the item: edits update
 * item.Text and then call TextChangeAction, focus changes set item.HasFocus and may call
 * GotFocusAction, and Enter calls ProcessEnterKey. Clicking the row focuses the field and selects
 * all of its text. Layout insets the field vertically by Padding5 and limits its width to the
 * item's MaxWidth.
 */
using System;

namespace Infragistics {
    public class CPPopupListTextInputCell : CPPopupListViewCellBase {
        CPView _border;
        CPTextView _textView;

        public CPPopupListTextInputCell(string contextId, string identifier) : base(contextId, identifier) {
            // background color
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            _border = new CPView(ContextId);
            _border.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            _border.SetBorderColor(CurrentTheme.DividerColor.Native);
            _border.SetBorderWidth(CurrentTheme.BorderWidth1);
            ContentContainer.AddSubview(_border);

            _textView = new CPTextView(ContextId);
            _textView.TextBoxPadding = CurrentTheme.Padding5;
            _textView.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _textView.SetHintTextColor(CurrentTheme.HintTextColor.Native);
            _textView.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _textView.RegisterTextChanged(() => OnTextChanged());
            _textView.RegisterGotFocus(() => OnTextGotFocus());
            _textView.RegisterLostFocus(() => OnTextLostFocus());
            _textView.RegisterEnterKeyPressed(() => OnEnterKeyPressed());

            ContentContainer.AddSubview(_textView);
        }

        void OnEnterKeyPressed() {
            var item = (CPPopupListTextInputItem)PopupItem;

            // With no bound item, Enter is ignored.
            item?.ProcessEnterKey();
        }

        void OnTextGotFocus() {
            var item = (CPPopupListTextInputItem)PopupItem;

            // save flag for text field state when layout refresh occurs #35322
            item.HasFocus = true;

            if (item?.GotFocusAction != null) {
                item.GotFocusAction(this);
            }
        }

        /// <summary>
        /// The cast and the write assume an item is bound. Without one, this throws
        /// NullReferenceException.
        /// </summary>
        void OnTextLostFocus() {
            ((CPPopupListTextInputItem)PopupItem).HasFocus = false;
        }

        void OnTextChanged() {
            var item = (CPPopupListTextInputItem)PopupItem;

            if (item != null) {
                string nv = TextView.GetText();
                // Returns early when the view's text already matches item.Text, so
                // TextChangeAction runs only when the text differs from what the item holds.
                if (CPStringUtility.AreStringsEqual(nv, item.Text)) {
                    return;
                }

                item.Text = nv;

                if (item.TextChangeAction != null) {
                    item.TextChangeAction(TextView.GetText(), this);
                }
            }
        }

        protected override void HandleClick(double x, double y) {
            base.HandleClick(x, y);

            // Only a field without focus is focused and fully selected, so a click inside a field
            // already being edited does not select all of its text.
            if (!TextView.HasUserFocus()) {
                TextView.SetFocus();
                TextView.SelectAllText();
            }
        }

        public override bool HasTextArea {
            get {
                return true;
            }
        }

        public CPTextView TextView {
            get {
                return _textView;
            }
        }

        public override void SetItem(CPPopupListItemBase item) {
            base.SetItem(item);

            // The cast assumes the bound item is a CPPopupListTextInputItem; other item types
            // throw here.
            var textItem = (CPPopupListTextInputItem)item;

            _textView.SetText(textItem.Text);
            _textView.SetHintText(textItem.HintText);
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide) {
            base.LayoutCenterContentArea(x, w, h, guide);

            double paddingY = CurrentTheme.Padding5;

            double y = paddingY;
            // Example: h 40 with Padding5 5 gives y 5 and h 30. The result is clamped so it never
            // goes negative.
            h = Math.Max(0, h - paddingY * 2);

            int borderWidth = CurrentTheme.BorderWidth1;

            // Limit width of textfield
            if (PopupItem is CPPopupListTextInputItem) {
                var item = (CPPopupListTextInputItem)PopupItem;
                // A MaxWidth of zero or less means the width is not limited.
                if (item.MaxWidth > 0 && w > item.MaxWidth) {
                    w = item.MaxWidth;
                }
            }

            ContentContainer.MeasureView(_border, x, y, w, h);
            // The text view sits inside the border by the border width on every side. Example: w
            // 200 with border 1 gives a width of 198.
            ContentContainer.MeasureView(_textView, x + borderWidth, y + borderWidth, Math.Max(0, w - (borderWidth * 2)), Math.Max(0, h - (borderWidth * 2)));
        }
    }
}
