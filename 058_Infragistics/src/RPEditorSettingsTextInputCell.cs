namespace Infragistics {
	using System.Windows;
	using System.Windows.Controls;

	/// <summary>
	/// Represents a cell that displays a primary Text String.
	/// </summary>
	public class RPEditorSettingsTextInputCell : RPEditorSettingsBaseCell {
		#region Member Variables

		/// <summary>
		/// The text field is created once in the constructor and reused across every DataSet call
		/// for whatever data is bound.
		/// </summary>
		protected CPTextView _textbox;
		protected CPIconButton _rightIcon;

		/// <summary>
		/// Starts true so the error icon stays hidden until a validation result first differs from
		/// the last one.
		/// </summary>
		private bool _isValid = true;
		/// <summary>
		/// Holds the last committed or bound text, so the owner is only notified when the text
		/// actually changed.
		/// </summary>
		private string _oldUrl = "";

		#endregion //Member Variables


		#region Constructor

		/// <summary>
		/// Constructs a new <see cref="RPEditorSettingsTextInputCell"/>
		/// </summary>
		/// <param name="contextId">An identifier that can be used by native code to determine the current UI Context.</param>
		/// <param name="identifier">An identifier that can be used by native code to determine the current cell type.</param>
		public RPEditorSettingsTextInputCell(string contextId, string identifier) : this(contextId, DefaultItemSizingGuide, identifier) {
		}

		/// <summary>
		/// Constructs a new <see cref="RPEditorSettingsTextInputCell"/>
		/// </summary>
		/// <param name="contextId">An identifier that can be used by a ui context to look up view specific content.</param>
		/// <param name="sizingGuide">An identifier that can be used by a ui context to determine the current sizing guide.</param>
		/// <param name="identifier">An identifier that can be used by native code to determine the current cell type.</param>
		public RPEditorSettingsTextInputCell(string contextId, string sizingGuide, string identifier) : base(contextId, sizingGuide, identifier) {
			_textbox = new CPTextView(ContextId);
			_textbox.SetTextAlignment(TextAlignment.Right);
			_textbox.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			// Leaving the field is what commits the entered text into the bound info; typing alone
			// does not, unless a text-changed handler is registered in DataSet.
			_textbox.RegisterLostFocus(() => {
				TextBoxLostFocus();
			});

			_textbox.RegisterGotFocus(() => {
				TextBoxGotFocus();
			});

			_textbox.TurnOffAutoCapitalization();

			ContentContainer.AddSubview(_textbox);
		}

		#endregion //Constructor


		#region Private Methods

		/// <summary>
		/// Called when the textbox loses focus
		/// </summary>
		public void TextBoxLostFocus() {
			//Data could be null is the "Focus" event is triggered by logging out because the caller still holds a reference to the object.
			if (Data != null) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
				info.DisplayString = _textbox.GetText();

				if (!info.DisplayString.Equals(_oldUrl)) {
					_oldUrl = info.DisplayString;

					// The owner is notified before validation runs, so it sees the new text even
					// when validation then rejects it.
					info.ItemClickedAction(info);

					if (info.ValidationBlock != null)  {
						bool isValid = info.ValidationBlock(info.DisplayString, info);
						// Layout is only redone when validity flips; repeated valid or repeated
						// invalid results leave the icon and size alone.
						if( _isValid != isValid) {
							_isValid = isValid;
							// This relies on the icon existing whenever ValidationBlock is set,
							// which DataSet guarantees by creating it in that case.
							_rightIcon.IsHidden = _isValid;
							// Showing or hiding the icon changes how many items sit in the right
							// content area, so the cell must be measured again.
							TriggerSizeChanged();
						}
					}

				}
			}
		}

		public void TextBoxGotFocus() {
			_textbox.SelectAllText();
		}

		#endregion //Private Methods


		#region Overrides

		protected override void DataSet() {
			base.DataSet();

			CPTextViewManager.Register(_textbox, TextInputGrouping);

			RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
			// Clears any text-changed handler from earlier data before SetText runs, so setting
			// the new text does not fire an old handler for a reused cell.
			_textbox.RegisterTextChanged(null);
			_oldUrl = info.DisplayString ?? "";
			_textbox.SetText(info.DisplayString);

			if( !info.UseAutoCorrect.IsNullBool()) {
				_textbox.UseAutoCorrect(info.UseAutoCorrect.UnwrapBool());
			}

			if (info.DisplayHint != null) {
				_textbox.SetHintText(info.DisplayHint);
			} else {
				_textbox.SetHintText("");
			}

			// Zero means no color was given, so the theme color is used instead.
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

			// Trimming is only switched on here and never off, so a reused cell keeps it once some
			// data has asked for it.
			if (info.PreventInputSpaces) {
				_textbox.TurnOnValueTrimming();
			}

			if (info.SecondaryActionBlock != null) {
				//We will still need to do some validation checks when we are typing. That will be handled in a secondary handler.
				_textbox.RegisterTextChanged(() => {
					// The handler copies the current text into the info before calling the block,
					// so the block sees what is being typed, not the last committed value.
					info.DisplayString = _textbox.GetText();
					info.SecondaryActionBlock(info);
				});
			}

			if (info.EnterKeyPressedBlock != null) {
				_textbox.RegisterEnterKeyPressed(() => {
					info.DisplayString = _textbox.GetText();
					info.EnterKeyPressedBlock(info);
				});
			}

			// The icon is built at most once per cell; a later bind with different error text
			// keeps the first tooltip.
			if (info.ValidationBlock != null && _rightIcon == null) {

				_rightIcon = new CPIconButton( ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.NoStyling);
				_rightIcon.SetIcon(UIPathIcons.Icons().GetErrorAlertIcon());
				_rightIcon.SetOutlineOnly(false);

				if( info.ValidationErrorMsg.IsBlank()) {
					_rightIcon.SetTooltip(EMLocalizationKeys.InvalidFormat.Localize());
				} else {
					_rightIcon.SetTooltip(info.ValidationErrorMsg.Localize());
				}

				// Starts hidden to match the initial valid state.
				_rightIcon.IsHidden = true;

				ContentContainer.AddSubview(_rightIcon);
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
				// A hidden icon adds nothing, so the right area exists only when the base cell has
				// content or validation has failed.
				return base.HasRightContent || (_rightIcon != null && !_rightIcon.IsHidden);
			}
		}

		public override int NumberOfItemsInRightContentArea {
			get {
				int count = base.NumberOfItemsInRightContentArea;

				if (_rightIcon != null && !_rightIcon.IsHidden) {
					count++;
				}

				return count;
			}
		}

		protected override double TextLabelAreaChanged(double x, double y, double w, double h) {
			base.TextLabelAreaChanged(x, y, w, h);

			// The text field starts 10 units of padding past the label and keeps another 5 at the
			// right; for a 300 wide area and an 80 wide label, it gets x + 90 and width 205.
			double labelWidth = TextLabel.GetCalculatedWidth() + CurrentTheme.Padding10;

			w -= labelWidth + CurrentTheme.Padding5;
			x += labelWidth;

			ContentContainer.MeasureView( _textbox, x, 0, w, h);

			return w;
		}

		protected override void LayoutRightContentArea( int index, double x, CPItemLayoutGuide guide) {
			base.LayoutRightContentArea(index, x, guide);

			if (_rightIcon != null && !_rightIcon.IsHidden) {
				// The icon is always placed last, after any items the base cell laid out.
				LayoutButton(_rightIcon, NumberOfItemsInRightContentArea - 1, false, false, index, x, guide);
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

			// Undoes the registration that DataSet made in the text input grouping.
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
				// The text field name is derived from the cell name with "_text" appended.
				UIUtility.SetAccessibilityName( _textbox, value + "_text");
			}
		}

		#endregion //Overrides
	}
}
