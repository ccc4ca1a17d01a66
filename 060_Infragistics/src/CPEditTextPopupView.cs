namespace Infragistics
{
    using Core;

    /// <summary>
    /// A popup that resolves to a editing a single line text field.
    /// </summary>
    public class CPEditTextPopupView : 
        CPViewBase, 
        CPPopupViewDelegate
    {
		#region Members

		CPGridViewItemTextBoxCell _textView;
		CPIconLabelButton _applyButton;
		CPIconLabelButton _cancelButton;
		double _verticalPadding;
		double _sidePadding;
		double _preferredWidth;
		double _buttonSpacing;
		double _textBoxHeight;
		StringBlock _applyAction;
		ExecutionBlock _cancelAction;
		StringForStringBlock _validateAction;
		string _startingText;
		int _maxCharacterCount;
		bool _allowEmpty;

		#endregion

		#region Constructor

		public CPEditTextPopupView(
            string contextId, 
            string startingText, 
            string hintText, 
            string applyText, 
            string cancelText, 
            PathIcon applyIcon, 
            double preferredWidth,
            StringBlock applyAction,
            ExecutionBlock cancelAction,
            int maxCharacterCount,
			bool allowEmptyString,
			KeyboardType keyboardType, 
			StringForStringBlock validateAction)
            : base(contextId)
        {
			_startingText = startingText;
            _sidePadding = this.CurrentTheme.Padding10;
            _verticalPadding = this.CurrentTheme.Padding10;
            _buttonSpacing = this.CurrentTheme.Padding10;
            _textBoxHeight = this.CurrentTheme.MediumHitSize;
            _preferredWidth = preferredWidth;
            _applyAction = applyAction;
            _cancelAction = cancelAction;
			_validateAction = validateAction;
            _maxCharacterCount = maxCharacterCount;
			_allowEmpty = allowEmptyString;

            this.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);

            _textView = new CPGridViewItemTextBoxCell(this.ContextId, CPTheme.ItemGuideStyleMedium, "x");
            
			// The starting text is set before TextChanged is registered so the initial value does
			// not trigger validation or an error state.
			if (startingText != null)
			{
				// set this before adding text changed handler so initial text doesn't cause an error state
				_textView.TextView.SetText(startingText);
			}

            _textView.TextView.SetHintText(hintText);
            _textView.TextView.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.MoveWindow;
            _textView.TextView.SetKeyboardType(keyboardType);
            CPTextViewManager.Register(_textView.TextView);
			_textView.RegisterTextChanged(() => TextChanged());
            _textView.TextView.RegisterEnterKeyPressed(() => this.ApplyClicked());
            _textView.TextView.RegisterEscapeKeyPressed(() => this.CancelClicked());

            UIUtility.SetAccessibilityName(_textView, "textBox_", hintText);
            UIUtility.SetAccessibilityName(_textView.TextView, "textBox_", hintText, "_text");

            this.AddSubview(_textView);

            _applyButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Accent);
            _applyButton.SetText(applyText);
            _applyButton.SetIcon(applyIcon);
            _applyButton.AddClickHandler(delegate(double x, double y) { ApplyClicked(); });

            UIUtility.SetAccessibilityName(_applyButton, "applyButton_", applyText);

            this.AddSubview(_applyButton);

            _cancelButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Standard);
            _cancelButton.SetText(cancelText);
			_cancelButton.IsHidden = CPStringUtility.IsNullOrEmpty(cancelText);
            _cancelButton.AddClickHandler(delegate(double x, double y) { CancelClicked(); });

            UIUtility.SetAccessibilityName(_cancelButton, "cancelButton_", cancelText);

            this.AddSubview(_cancelButton);

			// Runs the validation once up front so Apply starts disabled when the initial text is
			// unchanged, empty or over the limit.
			this.TextChanged();
        }

        #endregion

		private void TextChanged()
		{
			var text = _textView.TextView.GetText();
			text = NativeStringUtility.Trim(text);

			// Text is trimmed before the length check, so leading and trailing spaces never count
			// toward the limit; a negative max (e.g. -1) disables the limit entirely.
			if (text.Length <= _maxCharacterCount || _maxCharacterCount < 0)
			{
				// if we're under the max, clear an error, if there is one, or it won't go away
				if (_textView.IsInErrorState)
				{
					_textView.ClearError();
				}

				// Apply is enabled only when validateString ends up true, so unchanged text (equal
				// to the starting text) keeps the button disabled even if it is valid.
				var validateString = false;
				// make sure the user entered text before we call the validate action
				if (text.Length > 0)
				{
					// but make sure this isn't the starting text either
					if (_startingText == null || (!_startingText.Equals(text)))
					{
						validateString = true;
					}
				}

				// if we allow empty strings and we're not the same as the starting text
				// then we validate, because it's different now
				if (_allowEmpty && _startingText != null && (!_startingText.Equals(text)))
				{
					validateString = true;
				}

				// run the validation if needed
				if (validateString && _validateAction != null)
				{
					// run the validation action
					var error = _validateAction(text);

					// if the error is not empty or null
					if (!CPStringUtility.IsNullOrEmpty(error))
					{
						// mark that we need to disable the button anyway
						validateString = false;
						// and mark in the text view that there is an error
						_textView.SetError(error);

					}
				}

				// if we should validate or not
				if (validateString)
				{
					// we're good to go, enbale the button
					_applyButton.Enable();
				}
				else
				{
					// disable the button, there's no text to validate
					_applyButton.Disable();
				}
				
			}
			else
			{
				// we're beyond the max allowed
				// if we're not already in an error state
				if (!_textView.IsInErrorState)
				{
					// set the error state without a message
					_textView.SetError(null);
					_applyButton.Disable();
				}
			}
		}

        public string PopupId { get; set; }

        private void ApplyClicked()
        {
            // Enter calls this directly, so the disabled check stops the keyboard path from
            // applying text the button would refuse.
            if (!_applyButton.IsDisabled())
            {
                if (_applyAction != null)
                {
                    // The applied value is trimmed the same way as the validated value, so the
                    // callback receives exactly what passed validation.
                    _applyAction(NativeStringUtility.Trim(_textView.TextView.GetText()));
                }

                this.Close();
            }
        }

        private void Close()
        {
            // Without a PopupId, set by whoever shows the popup, Close does nothing and the view
            // stays open after apply or cancel.
            if (this.PopupId != null)
            {
                CPPopupManager.Manager(this.ContextId).ClosePopup(this.PopupId, true);
            }
        }

        private void CancelClicked()
        {
            if (_cancelAction != null)
            {
                _cancelAction();
            }

            this.Close();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            _applyButton.CalculateSizeToFit();
            _cancelButton.CalculateSizeToFit();
            _textView.CalculateSizeToFit();

            double buttonHeight = _applyButton.GetCalculatedHeight();
            double applyWidth = _applyButton.GetCalculatedWidth();
            double cancelWidth = _cancelButton.GetCalculatedWidth();
            this.MeasureView(_textView, _sidePadding, _verticalPadding, w - _sidePadding * 2, _textBoxHeight);

            // Buttons are right-aligned along the bottom edge: Apply sits against the right
            // padding and Cancel directly to its left with no gap.
            double x = w - applyWidth - _sidePadding;
            double y = h - buttonHeight - _verticalPadding;
            this.MeasureView(_applyButton, x, y, applyWidth, buttonHeight, 1);
            x -= cancelWidth;
            this.MeasureView(_cancelButton, x, y, cancelWidth, buttonHeight, 1);
        }

        public void SetFocus()
        {
            _textView.TextView.SetFocus();
            _textView.TextView.SelectAllText();
        }

        public void ClearFocus()
        {
            _textView.TextView.ClearFocus();
        }

        public override double GetCalculatedWidth()
        {
            // A preferred width of -1 means size from content: three times the wider button plus
            // one spacing and both side paddings, e.g. buttons 80 and 60 with padding 10 give
            // 80*3+10+20 = 270.
            if (_preferredWidth != -1d)
            {
                return _preferredWidth;
            }
            else
            {
                _applyButton.CalculateSizeToFit();
                _cancelButton.CalculateSizeToFit();
                return System.Math.Max(_applyButton.GetCalculatedWidth(), _cancelButton.GetCalculatedWidth()) * 3 + _buttonSpacing + _sidePadding * 2;
            }
        }

        public override double GetCalculatedHeight()
        {
            // Height is top padding, text box, one padding between, the button guide size, and
            // bottom padding.
            return _verticalPadding * 2 + (_applyButton.SizingGuide.Size + _verticalPadding + _textBoxHeight);
        }

        public override void Unload()
        {
            base.Unload();
            // Unregisters the text view registered with CPTextViewManager in the constructor.
            CPTextViewManager.UnregisterTextView(_textView.TextView);
        }

        #region CPPopupViewDelegate
        /// <summary>
        /// Focus is taken only once the popup has finished showing, and all text is selected so
        /// typing replaces the starting value.
        /// </summary>
        public void PopupFinishedShowing()
        {
            this.SetFocus();
        }

        public void PopupClosing()
        {
        }

        public void CleanupAfterPopupCloses()
        {
            this.ClearFocus();
        }
        #endregion
    }
}
