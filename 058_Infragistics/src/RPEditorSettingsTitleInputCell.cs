namespace Infragistics {
	using System.Windows;
	using System.Windows.Controls;

	/// <summary>
	/// Represents a cell that displays a primary Text String.
	/// </summary>
	public class RPEditorSettingsTitleInputCell : CPGridViewItemIconCell {
		#region Member Variables

		private CPView _border;
		private CPTextView _textbox;

		#endregion //Member Variables


		#region Constructor

		/// <summary>
		/// Constructs a new <see cref="RPEditorSettingsTitleInputCell"/>
		/// </summary>
		/// <param name="contextId">An identifier that can be used by a ui context to look up view specific content.</param>
		/// <param name="cellId">An identifier that can be used by native code to determine the current cell type.</param>
		public RPEditorSettingsTitleInputCell(string contextId, string cellId) : base(contextId, CPTheme.ItemGuideStyleLarge, cellId) {
			// Set so that tab navigation can stop on this cell and move focus into its text field.
			CapturesTabFocus = true;

			_border = new CPView(ContextId);
			_border.SetBorderWidth(CurrentTheme.BorderWidth1);
			_border.SetBorderColor(CurrentTheme.DividerColor.Native);
			// Clipping keeps the text field inside the rounded border.
			_border.ClipToBounds = true;
			_border.SetCornerRadius(CurrentTheme.ItemCornerRadius);

			ContentContainer.AddSubview(_border);

			_textbox = new CPTextView(ContextId);
			_textbox.SetTextColor(CurrentTheme.ForegroundColor.Native);
			_textbox.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			_textbox.SetHintTextColor(CurrentTheme.HintTextColor.Native);
			_textbox.TurnOffAutoCapitalization();

			_textbox.TextBoxPadding = CurrentTheme.Padding10;

			_textbox.RegisterLostFocus(() => {
				TextBoxLostFocus();
			});

			_textbox.RegisterGotFocus(() => {
				TextBoxGotFocus();
			});

			// Clicks on the text field itself are sent to the cell's own click handling, so
			// focusing and selecting work the same way.
			_textbox.AddClickHandler((x, y) => {
				HandleClick(x, y);
			});

			_border.AddSubview(_textbox);

			UIUtility.SetAccessibilityName(_textbox, "textField_DataSourceName_text");

			//Should not be clickable or highlight.
			Disable();
			// The cell is disabled so the row cannot be picked or highlighted, but it must not be
			// drawn faded as a disabled cell would be.
			IgnoreDisabledOpacity = true;
			SetCornerRadius(0);
		}

		#endregion //Constructor


		#region Properties

		public override bool HasTextArea {
			get {
				return true;
			}
		}

		#endregion //Properties
		
		#region Private Methods

		/// <summary>
		/// Called when the textbox loses focus
		/// </summary>
		public void TextBoxLostFocus() {
			//Data could be null is the "Focus" event is triggered by logging out because the caller still holds a reference to the object.
			if (Data != null) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
				info.DisplayString = _textbox.GetText();
				// Unlike the other input cells, the owner is notified on every focus loss, even if
				// the text did not change, and no validation is run.
				info.ItemClickedAction(info);
			}

			// Focus loss restores the divider color whether or not any data is bound.
			_border.SetBorderColor(CurrentTheme.DividerColor.Native);
		}

		public void TextBoxGotFocus() {
			_textbox.SelectAllText();
			// The border takes the foreground color while the field has focus to show that it is
			// being edited.
			_border.SetBorderColor(CurrentTheme.ForegroundColor.Native);
		}

		#endregion //Private Methods


		#region Overrides

		protected override void DataSet() {
			base.DataSet();

			CPTextViewManager.Register(_textbox, RPEditorSettingsBaseCell.TextInputGrouping);
			RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;

			if( info.SetupCellAction != null) {
				// Runs before the icon and the text are applied, so any changes it makes to the
				// info show in this bind.
				info.SetupCellAction(info);
			}

			SetIcon(info.DisplayIcon);

			_textbox.SetText(info.DisplayString);
		}

		public override void ElementLostFocus() {
			base.ElementLostFocus();

			_textbox.ClearFocus();
		}

		public override void ElementGotFocus() {
			base.ElementGotFocus();

			_textbox.SetFocus();
			_textbox.SelectAllText();
		}

		protected override void HandleClick(double x, double y) {
			_textbox.SetFocus();
			_textbox.SelectAllText();
		}

		public override bool HasCenterContentArea {
			get {
				return true;
			}
		}

		protected override void LayoutCenterContentArea( double x, double w, double h, CPItemLayoutGuide guide) {
			base.LayoutCenterContentArea(x, w, h, guide);

			double borderHeight = CurrentTheme.MediumHitSize;
			// Centers a fixed height field vertically; in a 60 high area with a 40 high field, y
			// is 10.
			double y = (h - borderHeight) / 2.0;

			ContentContainer.MeasureView( _border, x, y, w, borderHeight);
			// The text field fills its border exactly, in the border's own coordinates.
			_border.MeasureView(_textbox, 0, 0, w, borderHeight);
		}

		protected override void Cleanup() {
			base.Cleanup();

			CPTextViewManager.UnregisterTextView(_textbox);
		}

		#endregion //Overrides
	}
}
