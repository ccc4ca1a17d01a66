/*
 * Shows a settings row with a single-line, right-aligned text editor bound to DisplayString of an
 * RPEditorSettingsInfo. Optional detectors come from RichTextViewDetectors, SecondaryActionBlock
 * reports each text change, and ValidationBlock controls an error icon in the right content area.
 * DataSet binds the text and stores it in _oldUrl. On lost focus the text is written back, and
 * only if it differs from _oldUrl does ItemClickedAction run, followed by validation. A change in
 * validity shows or hides the icon, and the right-content members count and place it only while it
 * is shown.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class RPEditorSettingsRichTextInputCell : RPEditorSettingsBaseCell
    {
        CPTextProcessorView _textbox;
        CPIconButton _errorIcon;
        Boolean _isValid;
        /// <summary>
        /// Last committed or bound text; the action and validation run only when the text differs
        /// from it.
        /// </summary>
        String _oldUrl;
        public RPEditorSettingsRichTextInputCell(String contextId, String identifier) : base(contextId, identifier)
        {
            // Starting as valid means the first failed validation counts as a change and shows the
            // icon.
            _isValid = true;
            _oldUrl = "";
            _textbox = new CPTextProcessorView(ContextId);

            _textbox.DisableNewLines = true;
            _textbox.SetTextAlignment(TextAlignment.Right);
            _textbox.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _textbox.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _textbox.SetHintTextColor(CurrentTheme.HintTextColor.Native);
            _textbox.TurnOffAutoCapitalization();
            _textbox.RegisterLostFocus(new ExecutionBlock(() => { TextBoxLostFocus(); }));
            ContentContainer.AddSubview(_textbox);
        }

        public void TextBoxLostFocus()
        {
            if (this.Data != null)
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
                info.DisplayString = _textbox.GetText();
                // If the text is unchanged, neither the action nor validation runs.
                if (!info.DisplayString.Equals(_oldUrl))
                {
                    // _oldUrl is updated before the action runs, so a repeat blur with the same
                    // text does nothing.
                    _oldUrl = info.DisplayString;
                    info.ItemClickedAction.Invoke(info);
                    if (info.ValidationBlock != null)
                    {
                        Boolean result = info.ValidationBlock(info.DisplayString, info);

                        // The icon visibility and the size request change only when validity
                        // flips: valid hides the icon, invalid shows it.
                        if (_isValid != result)
                        {
                            _isValid = result;
                            _errorIcon.IsHidden = _isValid;
                            TriggerSizeChanged();
                        }
                    }
                }

            }


        }

        protected override void DataSet()
        {
            base.DataSet();
            CPTextViewManager.Register(_textbox, TextInputGrouping);
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
            // Passes null before the conditional registration below, which sets a handler only
            // when SecondaryActionBlock is present.
            _textbox.RegisterTextChanged(null);
            if (info.RichTextViewDetectors != null)
            {
                // Existing detectors are cleared only when a new list is supplied; a null list
                // leaves them in place.
                _textbox.ClearDetectors();
                for (int i = 0; i < info.RichTextViewDetectors.Count; i++)
                {
                    _textbox.AddDetector((CPTextDetectorBase)info.RichTextViewDetectors[i]);
                }
            }
            if (info.DisplayString == null)
                info.DisplayString = "";
            _oldUrl = info.DisplayString;
            _textbox.SetReadOnly(true);
            _textbox.SetText(info.DisplayString);
            _textbox.SetReadOnly(false);

            if (info.DisplayHint != null)
                _textbox.SetHintText(info.DisplayHint);
            if (info.DisplayStringColor != 0)
                _textbox.SetTextColor(NativeColorUtility.ConvertIntToNativeColor(info.DisplayStringColor));
            if (info.DisplayHintColor != 0)
                _textbox.SetHintTextColor(NativeColorUtility.ConvertIntToNativeColor(info.DisplayHintColor));
            if (info.SecondaryActionBlock != null)
            {
                _textbox.RegisterTextChanged(new ExecutionBlock(() =>
                {
                    // The size is refreshed on every change because the editor's fitted height can
                    // change with its text.
                    this.TriggerSizeChanged();
                    info.DisplayString = _textbox.GetText();
                    info.SecondaryActionBlock.Invoke(info);
                }));
            }

            // The icon is created only once, on the first bind that has a ValidationBlock, and is
            // reused by later binds.
            if (info.ValidationBlock != null && _errorIcon == null)
            {
                _errorIcon = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Cell);
                _errorIcon.SetIcon(UIPathIcons.Icons().GetErrorAlertIcon());
                _errorIcon.SetOutlineOnly(false);
                // A blank ValidationErrorMsg falls back to the generic invalid-format message.
                if (CPStringUtility.IsBlank(info.ValidationErrorMsg))
                    _errorIcon.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidFormat), null);
                else
                    _errorIcon.SetTooltip(NativeEMLocalizeUtil.Localize(info.ValidationErrorMsg), null);
                _errorIcon.IsHidden = true;

                ContentContainer.AddSubview(_errorIcon);
            }
            UIUtility.SetAccessibilityName(_textbox, "textbox_EditorSettings_", info.DisplayNameLocalizationKey, "_text");
        }

        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            _textbox.SetFocus();
            _textbox.SelectAllText();
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            _textbox.LostFocus();
            _textbox.ClearFocus();
        }

        protected override void HandleClick(double x, double y)
        {
            _textbox.SetFocus();
            _textbox.SelectAllText();
        }

        public override Boolean HasRightContent
        {
            get
            {
                return base.HasRightContent || ((_errorIcon != null && _errorIcon.IsHidden == false));
            }
        }
        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                int numberOfItems = base.NumberOfItemsInRightContentArea;

                if (_errorIcon != null && _errorIcon.IsHidden == false)
                    numberOfItems += 1;

                return numberOfItems;
            }
        }
        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            // The label width plus Padding10 is taken from the left, the editor fills the rest and
            // is centered vertically, and the reduced width is returned.
            double labelWidth = TextLabel.GetCalculatedWidth() + CurrentTheme.Padding10;
            w -= labelWidth;
            _textbox.CalculateSizeToFit(w);
            double textHeight = _textbox.GetCalculatedHeight();
            x += labelWidth;
            ContentContainer.MeasureView(_textbox, x, (h - textHeight) / 2, w, textHeight);
            return w;
        }
        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            if (_errorIcon != null && _errorIcon.IsHidden == false)
                LayoutButton(_errorIcon, (this.NumberOfItemsInRightContentArea - 1), false, false, index, x, guide);
        }
        protected override void Cleanup()
        {
            base.Cleanup();
            CPTextViewManager.UnregisterTextView(_textbox);
        }

        #region ACCESSIBILITY

        public override string AccessibilityName
        {
            get
            {
                return base.AccessibilityName;
            }
            set
            {
                base.AccessibilityName = value;

                // The editor is named after the row with a _text suffix.
                UIUtility.SetAccessibilityName(_textbox, value + "_text");
            }
        }

        #endregion /* ACCESSIBILITY */
    }
}
