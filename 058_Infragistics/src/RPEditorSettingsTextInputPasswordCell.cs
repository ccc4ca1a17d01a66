namespace Infragistics {
	using System.Windows;
	using System.Windows.Controls;

	/// <summary>
	/// Represents a cell that displays a primary Text String.
	/// </summary>
	public class RPEditorSettingsTextInputPasswordCell : RPEditorSettingsBaseCell {
		#region Member Variables

		protected CPPasswordBox _textbox;
		protected CPIconButton _errorIcon;
		private bool _isValid = true;
		/// <summary>
		/// Holds the last committed text, so the owner is only notified when the password actually
		/// changed since the previous focus loss.
		/// </summary>
		private string _oldUrl = "";

		#endregion //Member Variables


		#region Constructor

		/// <summary>
		/// Constructs a new <see cref="RPEditorSettingsTextInputPasswordCell"/>
		/// </summary>
		/// <param name="contextId">An identifier that can be used by native code to determine the current UI Context.</param>
		/// <param name="identifier">An identifier that can be used by native code to determine the current cell type.</param>
		public RPEditorSettingsTextInputPasswordCell(string contextId, string identifier) : this(contextId, DefaultItemSizingGuide, identifier) {
		}

		/// <summary>
		/// Constructs a new <see cref="RPEditorSettingsTextInputPasswordCell"/>
		/// </summary>
		/// <param name="contextId">An identifier that can be used by a ui context to look up view specific content.</param>
		/// <param name="sizingGuide">An identifier that can be used by a ui context to determine the current sizing guide.</param>
		/// <param name="identifier">An identifier that can be used by native code to determine the current cell type.</param>
		public RPEditorSettingsTextInputPasswordCell(string contextId, string sizingGuide, string identifier) : base(contextId, sizingGuide, identifier) {
			_textbox = new CPPasswordBox(ContextId);
			// Leaving the field is what copies the password into the bound info and notifies the
			// owner.
			_textbox.RegisterLostFocus(() => {
				TextBoxLostFocus();
			});

			_textbox.RegisterGotFocus(() => {
				TextBoxGotFocus();
			});
			
			_textbox.SetTextAlignment(TextAlignment.Right);
			_textbox.TurnOffAutoCapitalization();

			ContentContainer.AddSubview(_textbox);
		}

		#endregion //Constructor


		#region Private Methods

		public void TextBoxGotFocus() {
			_textbox.SelectAllText();
		}

		/// <summary>
		/// Called when the textbox loses focus
		/// </summary>
		public void TextBoxLostFocus() {
			//Data could be null is the "Focus" event is triggered by logging out because the caller still holds a reference to the object.
			if (Data != null) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
				info.DisplayString = _textbox.GetText();

				// Starts as empty text, so leaving a still empty password field notifies nobody
				// and runs no validation.
				if (!info.DisplayString.Equals(_oldUrl)) {
					_oldUrl = info.DisplayString;

					// The owner is notified before validation runs, so it sees the new text even
					// when validation then rejects it.
					info.ItemClickedAction(info);

					if (info.ValidationBlock != null) {
						bool isValid = info.ValidationBlock(info.DisplayString, info);
						// Layout is only redone when validity flips, since only then does the
						// icon's visibility change.
						if (_isValid != isValid) {
							_isValid = isValid;
							// This relies on the icon existing whenever ValidationBlock is set,
							// which DataSet ensures.
							_errorIcon.IsHidden = _isValid;
							TriggerSizeChanged();
						}
					}
				}
			}
		}

		#endregion //Private Methods


		#region Overrides

		protected override void DataSet() {
			base.DataSet();

			CPTextViewManager.Register(_textbox, TextInputGrouping);

			RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
			// Clears a text-changed handler left from earlier data on a reused cell, then fills
			// the box from the info.
			_textbox.RegisterTextChanged(null);
			_oldUrl = info.DisplayString ?? "";
			_textbox.SetText(_oldUrl);

			if (info.DisplayStringColor != 0) {
				_textbox.SetTextColor(info.DisplayStringColor.ConvertIntToNativeColor());
			} else {
				_textbox.SetTextColor(CurrentTheme.ForegroundColor.Native);
			}

			if (info.DisplayHintColor != 0) {
				_textbox.SetHintTextColor(info.DisplayHintColor.ConvertIntToNativeColor());
			} else {
				_textbox.SetHintTextColor(CurrentTheme.HintTextColor.Native);
			}

			if (info.PreventInputSpaces) {
				_textbox.TurnOnValueTrimming();
			}

			if (info.EnterKeyPressedBlock != null) {
				_textbox.RegisterEnterKeyPressed(() => {
					info.DisplayString = _textbox.GetText();
					info.EnterKeyPressedBlock(info);
				});
			}

			if (info.SecondaryActionBlock != null) {
				//We will still need to do some validation checks when we are typing. That will be handled in a secondary handler.
				_textbox.RegisterTextChanged(() => {
					// Copies the password typed so far into the info before calling the block, so
					// it can check each change.
					info.DisplayString = _textbox.GetText();
					info.SecondaryActionBlock(info);
				});
			}

			// The icon is built at most once per cell; later binds keep the first tooltip.
			if (info.ValidationBlock != null && _errorIcon == null) {

				_errorIcon = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.NoStyling);
				_errorIcon.SetIcon(UIPathIcons.Icons().GetErrorAlertIcon());
				_errorIcon.SetOutlineOnly(false);

				if (info.ValidationErrorMsg.IsBlank()) {
					_errorIcon.SetTooltip(EMLocalizationKeys.InvalidFormat.Localize());
				} else {
					_errorIcon.SetTooltip(info.ValidationErrorMsg.Localize());
				}

				_errorIcon.IsHidden = true;

				ContentContainer.AddSubview(_errorIcon);
			}

            		UIUtility.SetAccessibilityName( _textbox, "textbox_EditorSettings_", info.DisplayNameLocalizationKey, "_text");

		}

		public override void ElementGotFocus() {
			base.ElementGotFocus();

			_textbox.SetFocus();
			_textbox.SelectAllText();
		}

		public override void ElementLostFocus() {
			base.ElementLostFocus();

			_textbox.LostFocus();
			_textbox.ClearFocus();
		}

		protected override void HandleClick(double x, double y) {
			_textbox.SetFocus();
			_textbox.SelectAllText();
		}

		public override bool HasRightContent {
			get {
				return base.HasRightContent || ( _errorIcon != null && !_errorIcon.IsHidden);
			}
		}

		public override int NumberOfItemsInRightContentArea {
			get {
				int count = base.NumberOfItemsInRightContentArea;

				if (_errorIcon != null && !_errorIcon.IsHidden) {
					count++;
				}

				return count;
			}
		}

		protected override double TextLabelAreaChanged(double x, double y, double w, double h) {
			base.TextLabelAreaChanged(x, y, w, h);

			// Same split as the plain cell: 10 units past the label and 5 held back on the right.
			double labelWidth = TextLabel.GetCalculatedWidth() + CurrentTheme.Padding10;

			w -= labelWidth + CurrentTheme.Padding5;
			x += labelWidth;

			ContentContainer.MeasureView(_textbox, x, 0, w, h);

			return w;
		}

		protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide) {
			base.LayoutRightContentArea(index, x, guide);

			if (_errorIcon != null && !_errorIcon.IsHidden) {
				// The icon always takes the last slot in the right content area.
				LayoutButton(_errorIcon, NumberOfItemsInRightContentArea - 1, false, false, index, x, guide);
			}

		}

		public void RegisterEnterKeyPressed(ExecutionBlock action) {
			_textbox.RegisterEnterKeyPressed(action);
		}

		public void RegisterEscapeKeyPressed(ExecutionBlock action) {
			_textbox.RegisterEscapeKeyPressed(action);
		}

		protected override void Cleanup() {
			base.Cleanup();
			CPTextViewManager.UnregisterTextView(_textbox);
		}

		/// <summary>
		/// Gets/Sets a String used in automation tests to identify the underlying element.
		/// </summary>
		public override string AccessibilityName {
			get {
				return base.AccessibilityName;
			}
			set {
				base.AccessibilityName = value;
				UIUtility.SetAccessibilityName( _textbox, value + "_text");
			}
		}

		#endregion //Overrides
	}
}
