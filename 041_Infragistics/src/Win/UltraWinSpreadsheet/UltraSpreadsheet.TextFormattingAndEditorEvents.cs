using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;

using System.Drawing.Design;
using System.Security.Permissions;


using Infragistics.Win;
using Infragistics.Shared.Serialization;
using Infragistics.Win.Touch;
using Infragistics.Win.DataVisualization;
using Infragistics.Shared;
using Infragistics.Win.Layout;
using Infragistics.Win.UltraWinSpreadsheet.Design;


using Infragistics.Documents.Excel;
using Infragistics.Controls.Grids.Core;

#if !INFRAGISTICS_COUPLED_CORE
using Infragistics.Win.UltraWinEditors;
using StringType = System.String;
#else
using StringType = Infragistics.Win.UltraWinEditors.ControlText;
#endif

using CoreSpecialKeys = Infragistics.Controls.Grids.Core.SpecialKeys;
using ModifierKeys = System.Windows.Forms.Keys;
using Infragistics.Win.IGControls;
using Infragistics.Controls.Grids;
using Infragistics.Portable.Runtime;
using Infragistics.Undo;
using Infragistics.Windows.Helpers;
using Infragistics.Win.UltraWinSpreadsheet.Editors;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using Infragistics.Windows.Themes;
using Infragistics.Win.AppStyling;
using Infragistics.Core;
using LocalSR;
using Infragistics.Documents.Model.External.Xlsx;
using Infragistics.Win.UltraWinScrollBar;


namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// A Windows control that can be used for viewing and editing spreadsheets.
	/// </summary>
	public partial class UltraSpreadsheet : UltraControlBase, Portable.Runtime.IWidgetExternalObject,
		Infragistics.Win.DataVisualization.IUltraLicensedComponent,
		IGestureConsumer,
        Infragistics.Controls.Grids.Core.ISpreadsheetView, System.ComponentModel.ISupportInitialize, IImageListProvider, Infragistics.Win.FormattedLinkLabel.IIMEHostControl
	{
		#region Style Resolution
		internal void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States states)
		{
			StyleUtils.Role role = StyleUtils.Role.Spreadsheet;
			RoleState state = RoleState.Normal;

			UIRole uiRole = StyleUtils.GetRole(this, role);
			ResolutionOrderInfo resolutionOrder = StyleUtils.GetResolutionOrder(this);

			if (uiRole != null && (resolutionOrder.UseStyleBefore == true))
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, state);

			if (resolutionOrder.UseControlInfo && this.HasAppearance)
				this.Appearance.MergeData(ref appearance, ref requestedProps);

			if (uiRole != null && (resolutionOrder.UseStyleAfter == true))
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, state);

			ResolveDefaultAppearance(ref appearance, ref requestedProps, states);
		}

		private void ResolveDefaultAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States state)
		{
			if (
				!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor) &&
				((requestedProps & AppearancePropFlags.BackColor) != AppearancePropFlags.Empty)
				)
			{
				appearance.BackColor = System.Drawing.Color.White;
				requestedProps &= ~(AppearancePropFlags.BackColor);
			}
		}

		internal void ResolveTabItemAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool isActive, bool isSelected, bool isMouseOver)
		{
			if (SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, AppearancePropFlags.BorderColor))
			{
				appearance.BorderColor = this.SpreadsheetLook.TabAreaBorderColor;
			}

			SpreadsheetResourceId backColorResource;
			SpreadsheetResourceId foreColorResource;
			TabItemUIElement.GetResourceIds(isActive, isSelected, isMouseOver, out backColorResource, out foreColorResource);

			if (SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, AppearancePropFlags.BackColor))
			{
				appearance.BackColor = this.SpreadsheetLook.GetResolvedColor(backColorResource, false);
			}

			if (SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, AppearancePropFlags.ForeColor))
			{
				appearance.ForeColor = this.SpreadsheetLook.GetResolvedColor(foreColorResource, false);
			}

			if (SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, AppearancePropFlags.TextHAlign))
			{
				appearance.TextHAlign = HAlign.Center;
			}

			if (SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, AppearancePropFlags.TextVAlign))
			{
				appearance.TextVAlign = VAlign.Middle;
			}
			
			if (SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, AppearancePropFlags.FontData))
			{
				appearance.FontData.Bold = (isMouseOver || isSelected) ? DefaultableBoolean.True : DefaultableBoolean.False;
			}

			SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, (AppearancePropFlags)0x800041C0L);

			SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, (AppearancePropFlags)0x4000000L);
			SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, (AppearancePropFlags)0x10000000L);
			SpreadsheetUtilities.RemoveAppearancePropFlags(ref requestedProps, (AppearancePropFlags)0x100000000L);

			States states;
			states = isMouseOver ? States.HotTracked : States.None;
			this.ResolveAppearance(ref appearance, ref requestedProps, states);

			requestedProps &= ~((AppearancePropFlags)0x3E00008L);
		}
		#endregion Style Resolution
		#region Safe methods

		internal void SafeDirtyChildElements(bool invalidate = true)
		{
			if (this.UIElement != null)
				this.UIElement.DirtyChildElements(invalidate);
		}

		private bool SafeEnsureFocused()
		{
			if (!this.ContainsFocus)
			{
				try
				{
					if (DisposableObject.HasSamePublicKey(this.GetType()))
						SpreadsheetUtilities.FocusControl(this);
					else
						this.Focus();
				}
				catch
				{
				}
			}

			return this.ContainsFocus;
		}
		#endregion // Safe methods
		#region KeyboardFocusedObject
		internal bool CanSetKeyboardFocusedObject(EmbeddableUIElementBase embeddableElem)
		{
			KeyboardFocusedObject keyboardFocusedObject = this.GetKeyboardFocusedObjectFromEditor(embeddableElem);
			return this.CanSetKeyboardFocusedObject(keyboardFocusedObject);
		}

		internal bool CanSetKeyboardFocusedObject(KeyboardFocusedObject keyboardFocusedObject)
		{
			if (keyboardFocusedObject == KeyboardFocusedObject.NameBox)
			{
				switch (this.KeyboardFocusedObject)
				{
					case KeyboardFocusedObject.None:
					case KeyboardFocusedObject.NameBox:
						break;
					case KeyboardFocusedObject.FormulaTextBox:
					case KeyboardFocusedObject.Cell:
					case KeyboardFocusedObject.TabItem:
						//If the NameBox tries to capture the focus while the selected object is the FormulaTextBox, the Cell, or a tab item, disallow it
						return false;
				}
			}

			return true;
		}

		internal void SetKeyboardFocusedObject(EmbeddableUIElementBase embeddableElem)
		{
			KeyboardFocusedObject keyboardFocusedObject = this.GetKeyboardFocusedObjectFromEditor(embeddableElem);
			this.SetKeyboardFocusedObject(keyboardFocusedObject);
		}

		internal void SetKeyboardFocusedObject(KeyboardFocusedObject keyboardFocusedObject)
		{
			this.keyboardFocusedObject = keyboardFocusedObject;//Store this in a local field directly so we don't end up beeing in a loop

			switch (keyboardFocusedObject)
			{
				case KeyboardFocusedObject.FormulaTextBox:
					if (keyboardFocusedObject == KeyboardFocusedObject.FormulaTextBox)
					{
						this.Implementation.CellEditManager.OnFormulaBarGotFocus();
					}

					this.CellEditor.HideSelection = true;
					break;
				case KeyboardFocusedObject.Cell:
					// Do not hide the selection when the editor gets focus.
					this.CellEditor.HideSelection = false;
					break;
			}

			this.VerifyNameBoxButtonHotTracking();
		}
		#endregion KeyboardFocusedObject
		#region Methods
		internal void SetInitialCellTextAfterEnteringEditMode(string initalText)
		{
			if (!this.IsInEditMode)
				return;

			if (this.KeyboardFocusedObject != KeyboardFocusedObject.Cell)
				return;

			if (!this.CellEditor.IsInEditMode)
				return;

			this.CellEditor.SelectAll();

			this.UIElement.VerifyChildElements();

			if (initalText.Length == 1)
			{
				System.Windows.Forms.KeyPressEventArgs keyPressEventArgs = new System.Windows.Forms.KeyPressEventArgs(initalText[0]);
				this.CellEditorOwner.RaiseKeyPress(keyPressEventArgs);
			}
			else
			{
				this.CellEditor.SelectedText = initalText;
			}

			this.UIElement.VerifyChildElements();
		}

		internal void SetSelectedTextBold(bool value)
		{
			Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction action = value ? Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.ToggleBoldOn : Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.ToggleBoldOff;
			this.PerformActionOnCellEditor(action);
		}

		internal void SetSelectedTextItalic(bool value)
		{
			Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction action = value ? Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.ToggleItalicOn : Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.ToggleItalicOff;
			this.PerformActionOnCellEditor(action);
		}

		internal void SetSelectedTextStrikeout(bool value)
		{
			Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction action = value ? Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.StrikethroughToggleOn : Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.StrikethroughToggleOff;
			this.PerformActionOnCellEditor(action);
		}

		internal void SetSelectedTextUnderline(FontUnderlineStyle value)
		{
			Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction action;
			switch (value)
			{
				case FontUnderlineStyle.Single:
					action = Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.UnderlineToggleOn;
					break;
				case FontUnderlineStyle.None:
					action = Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.UnderlineToggleOff;
					break;
				case FontUnderlineStyle.Double:
					action = Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.UnderlineDoubleToggleOn;
					break;
				case FontUnderlineStyle.SingleAccounting:
					action = Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.UnderlineSingleAccountingToggleOn;
					break;
				case FontUnderlineStyle.DoubleAccounting:
					action = Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.UnderlineDoubleAccountingToggleOn;
					break;
				default:
					// If the underline value cannot be mapped to an action, fall back to a single underline
					action = Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.UnderlineToggleOn;
					break;
			}

			this.PerformActionOnCellEditor(action);
		}

		internal void SetSelectedTextSuperscriptSubscriptStyle(FontSuperscriptSubscriptStyle value)
		{
			switch (value)
			{
				case FontSuperscriptSubscriptStyle.None:
					{
						string style = string.Format("{0}: {1}", "vertical-align", "baseline");
						this.ApplyStyleOnCellEditor(style);
					}
					break;
				case FontSuperscriptSubscriptStyle.Superscript:
					{
						string style = string.Format("{0}: {1}", "vertical-align", "super");
						this.ApplyStyleOnCellEditor(style);
					}
					break;
				case FontSuperscriptSubscriptStyle.Subscript:
					{
						string style = string.Format("{0}: {1}", "vertical-align", "sub");
						this.ApplyStyleOnCellEditor(style);
					}
					break;
			}
		}

		internal void SetSelectedTextFontFamily(string value)
		{
			string style = string.Format("{0}: {1}", "font-family", value);
			this.ApplyStyleOnCellEditor(style);
		}

		internal void SetSelectedTextFontSize(int value)
		{
			int fontHeightInTwips = value;
			double fontHeightInPoints = SpreadsheetUtilities.ConvertTwipsToPoints(fontHeightInTwips, SpreadsheetEditModeManager.SheetManager.ZoomLevel);
			string style = string.Format("{0}: {1}pt", "font-size", fontHeightInPoints.ToString(System.Globalization.CultureInfo.InvariantCulture));
			this.ApplyStyleOnCellEditor(style);
		}

		internal void SetSelectedTextColorInfo(WorkbookColorInfo value)
		{
			WorkbookColorInfo workbookColorInfo = value;
			System.Drawing.Color color = workbookColorInfo.GetResolvedColor(this.Workbook);

			string styleColor = SpreadsheetUtilities.FormatColor(color);
			string style = string.Format("{0}: {1}", "color", styleColor);
			
			string colorInfoStyle = SpreadsheetUtilities.FormatColorInfo(workbookColorInfo);
			if (!string.IsNullOrEmpty(colorInfoStyle))
				style = style + ";" + colorInfoStyle;

			this.ApplyStyleOnCellEditor(style);
		}

		/// <summary>
		/// Handles the key down.
		/// </summary>
		/// <param name="e">The <see cref="System.Windows.Forms.KeyEventArgs"/> instance containing the event data.</param>
		private void ShowContextMenuViaKeyboardIfNeeded (KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Apps:
					e.Handled = this.ShowContextMenuViaKeyboard();
					break;
				case Keys.F10:
					// Shift+F10 also opens the context menu
					if (e.Shift)
						e.Handled = this.ShowContextMenuViaKeyboard();
					break;
			}
		}

		/// <summary>
		/// Shows the context menu in response to the keyboard.
		/// </summary>
		/// <returns><b>true</b> if the context menu was shown, <b>false</b> otherwise.</returns>
		private bool ShowContextMenuViaKeyboard()
		{
			if (this.KeyboardFocusedObject != KeyboardFocusedObject.Cell)
				return false;

			if (this.ActivePane == null)
				return false;

			if (this.ActiveSelection == null)
				return false;

			System.Drawing.PointF contextMenuPosition = Infragistics.Controls.Grids.Core.Spreadsheet.GetActiveCellKeyboardContextMenuPosition(this.ActivePane.Implementation, false);
			((Infragistics.Controls.Grids.Core.ISpreadsheetView)this).ShowContextMenu(this.ActivePane.Implementation, Infragistics.Controls.Grids.Core.SpreadsheetUtilities.GetCellContextMenuArea(this.ActiveSelection.Implementation), contextMenuPosition);
			return true;
		}


		private void SynchCellToFormulaTextBoxSelection()
		{
			this.SynchCellToFormulaTextBoxSelection(this.lastFormulaBarTextBoxStateInfo.SelectionStart,
				this.lastFormulaBarTextBoxStateInfo.SelectionLength);
		}

		private void SynchCellToFormulaTextBoxSelection(int selectionStart, int selectionLength)
		{
			string currentText = this.lastFormulaBarTextBoxStateInfo.Text;

			string selectedText = currentText.Substring(selectionStart, selectionLength);

			if (Environment.NewLine.Length != 1)
			{
				int difBetweenNewLineLengths = 1 - Environment.NewLine.Length;
				int newlineCount;

				// Adjust the selection length based on the new lines in the selection sub string
				newlineCount = SpreadsheetUtilities.CountNewLines(selectedText);
				selectionLength += difBetweenNewLineLengths * newlineCount;

				// Adjust the selection start based on the new lines in the pre-selection sub string
				string preSelectedText = currentText.Substring(0, selectionStart);
				newlineCount = SpreadsheetUtilities.CountNewLines(preSelectedText);
				selectionStart += difBetweenNewLineLengths * newlineCount;
			}

			this.CellEditor.SelectionStart = selectionStart;
			this.CellEditor.SelectionLength = selectionLength;
		}

		internal void SynchFormulaTextBoxToCellSelectionifNeeded()
		{
			// The focus could be in the formula text box, and selections synch'ed
			// either by clicking on cells while still editing or when the formula
			// text becomes empty and formula insertion mode kicks in
			if (this.KeyboardFocusedObject != KeyboardFocusedObject.FormulaTextBox)
				return;

			int selectionStart = this.CellEditor.SelectionStart;
			int selectionLength = this.CellEditor.SelectionLength;
			string selectedText = this.CellEditor.SelectedText;

			if (Environment.NewLine.Length != 1)
			{
				int difBetweenNewLineLengths = Environment.NewLine.Length - 1;
				int newlineCount;

				// Adjust the selection length based on the new lines in the selection sub string
				newlineCount = SpreadsheetUtilities.CountNewLines(selectedText);
				selectionLength += difBetweenNewLineLengths * newlineCount;

				// Adjust the selection start based on the new lines in the pre-selection sub string
				string preSelectedText = this.CellEditor.EditInfo.GetSubstring(0, selectionStart);
				newlineCount = SpreadsheetUtilities.CountNewLines(preSelectedText);
				selectionStart += difBetweenNewLineLengths * newlineCount;
			}

			// Detach the TextChanged handler of the formula text box while updating
			// the value and selection, so the handler doesn't react to this change
			try
			{
				this.FormulaTextBoxEditor.TextBox.TextChanged -= new EventHandler(FormulaBarTextBox_TextChanged);

				// Placing this logic in a try block so the handler will always be reattached
				this.FormulaTextBoxEditor.Value = this.CellEditor.GetText(true);
				this.FormulaTextBoxEditor.SelectionStart = selectionStart;
				this.FormulaTextBoxEditor.SelectionLength = selectionLength;
			}
			finally
			{
				this.FormulaTextBoxEditor.TextBox.TextChanged += new EventHandler(FormulaBarTextBox_TextChanged);
			}
		}

		private void VerifyNameBoxValueListPreferredSize()
		{
			ValueList nameBoxValueList = this.NameBoxEditorOwner.ValueList;
			if (nameBoxValueList.ValueListItems.Count == 0)
				nameBoxValueList.PreferredDropDownSize = new System.Drawing.Size((int)this.Implementation.NameBoxWidth, NAMEBOX_VALUELIST_DEFAULT_HEIGHT);
			else
				nameBoxValueList.ResetPreferredDropDownSize();
		}

		private void VerifyNameBoxButtonHotTracking()
		{
			UIElement nameBoxUIElement = this.UIElement.GetDescendant(typeof(NameBoxUIElement));
			if (nameBoxUIElement != null)
			{
				UIElement editorUIElement = nameBoxUIElement.GetDescendant(typeof(EmbeddableUIElementBase));
				if (editorUIElement != null)
				{
					ButtonUIElementBase buttonElement = editorUIElement.GetDescendant(typeof(ButtonUIElementBase)) as ButtonUIElementBase;
					if (buttonElement != null)
					{
						buttonElement.HotTracking = !this.IsInEditMode && (this.KeyboardFocusedObject != KeyboardFocusedObject.TabItem);
					}
				}
			}
		}

        internal int VerticalScrollBarWidthResolved
        {
            get
            {
                return ScrollBarLook.GetVerticalScrollBarWidthResolved(this.scrollbarLook, this.ComponentRole);
            }
        }

        #endregion Methods
		#region ContextMenu

		/// <summary>
		/// Occurs when just before a natively generated ContextMenu is popped up.
		/// </summary>
		[Infragistics.Shared.LocalizedDescription("LD_UltraSpreadsheet_E_ContextMenuOpening")]
		public event EventHandler<SpreadsheetContextMenuOpeningEventArgs> ContextMenuOpening
		{
			add
			{
				this.Events.AddHandler(UltraSpreadsheet.EVENT_CONTEXTMENUOPENING, value);
			}
			remove
			{
				this.Events.RemoveHandler(UltraSpreadsheet.EVENT_CONTEXTMENUOPENING, value);
			}
		}

		private void OnContextMenuOpening(ContextMenuManager contextMenu, SpreadsheetContextMenuArea spreadsheetContextMenuArea, object context)
		{
			SpreadsheetContextMenuOpeningEventArgs e = new SpreadsheetContextMenuOpeningEventArgs(contextMenu.ContextMenu, spreadsheetContextMenuArea, context);

			this.OnContextMenuOpening(e);
		}

		/// <summary>
		/// Raises the <see cref="ContextMenuOpening"/> event.
		/// </summary>
		/// <param name="e">An <see cref="SpreadsheetContextMenuOpeningEventArgs"/> that contains the event data.</param>
		/// <exception cref="ArgumentException"><paramref name="e"/> is null (<b>Nothing in Visual Basic</b>)</exception>
		/// <seealso cref="ContextMenuOpening"/>
		protected internal virtual void OnContextMenuOpening(SpreadsheetContextMenuOpeningEventArgs e)
		{
			if (e == null)
				throw new ArgumentException(SpreadsheetUtilities.GetResourceString("LE_V2_Exception_95"));

			EventHandler<SpreadsheetContextMenuOpeningEventArgs> handler = (EventHandler<SpreadsheetContextMenuOpeningEventArgs>)this.Events[UltraSpreadsheet.EVENT_CONTEXTMENUOPENING];
			if (handler != null)
				handler(this, e);
		}
		#endregion // ContextMenu
		#region Private Methods
		private void CacheFormulaTextBoxSelectionInfo()
		{
			EmbeddableEditorBase formulaBarEditor = this.FormulaTextBoxEditor;
			if (!formulaBarEditor.IsInEditMode)
				return;

			this.lastFormulaBarTextBoxStateInfo = new FormulaBarTextBoxStateInfo(formulaBarEditor);
		}
		#endregion // Private Methods
		#region Event Handlers


		private void CellEditor_EditStateChanged(object sender, Win.FormattedLinkLabel.EditStateChangedEventArgs e)
		{
			this.SpreadsheetEditModeManager.UpdateEditModeFontInternal();
		}

		private void editor_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (sender == this.FormulaTextBoxEditor)
			{
				// Cache the selection info so we can synch the cell editor with the formula 
				// text box after the text in the formula text box changes
				this.CacheFormulaTextBoxSelectionInfo();

				if (e.Control)
				{
					switch (e.KeyCode)
					{
						case Keys.A:
							this.FormulaTextBoxEditor.SelectAll();
							e.SuppressKeyPress = true;
							e.Handled = true;
							return;
					}
				}
			}

			// Alt+Enter inserts a new line in the formula text box
			if (e.Alt & e.KeyCode == Keys.Return && sender == this.FormulaTextBoxEditor)
			{
				this.FormulaTextBoxEditor.SelectedText = Environment.NewLine;
				e.Handled = true;
				e.SuppressKeyPress = true;
				return;
			}

			if (sender == this.NameBoxEditor)
			{
				if (e.KeyCode == Keys.Return)
				{
					this.Implementation.OnNameBoxValueChanged(this.NameBoxEditor.Value.ToString(), (e.Shift), (e.Control));
					e.SuppressKeyPress = true;
					e.Handled = true;
					return;
				}
				else if (e.KeyCode == Keys.Tab)
				{
					// Swallow the tab keystroke in the name box.
					e.Handled = true;
					e.SuppressKeyPress = true;
					return;
				}
				else if (e.KeyCode == Keys.Escape)
				{
					// If the namebox editor gets focus when the user presses escape, return the focus to the grid element
					// so they have the opportunity to press escape again to exit edit mode
					this.Implementation.ViewResolved.Focus();
					e.SuppressKeyPress = true;
					e.Handled = true;
				}
			}

			this.OnKeyDownForwarded(e);
		}

		private void editor_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			this.OnKeyPressForwarded(e);
		}

		private void editor_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			this.OnKeyUpForwarded(e);
		}

		private void editor_BeforeEnterEditMode(object sender, CancelEventArgs e)
		{
			
		}

		private void editor_AfterEnterEditMode(object sender, EventArgs e)
		{
			EmbeddableEditorBase editor = (EmbeddableEditorBase)sender;
			if (editor == this.FormulaTextBoxEditor)
			{
				// Hook the native window of the formula text box so its messages can be observed
				if (this.formulaTextBoxNativeWindow == null)
				{
					this.formulaTextBoxNativeWindow = new FormulaTextBoxNativeWindow(this.FormulaTextBoxEditor.TextBox);
					this.formulaTextBoxNativeWindow.BeforeWndProc += new EventHandler<WndProcEventArgs>(formulaTextBoxNativeWindow_BeforeWndProc);
				}


				// Only enable the buttons if the FormulaTextBox has focus already. If it will
				// be getting focus after entering edit mode, the buttons will be enabled at that point.
				if (this.FormulaTextBoxEditor.TextBox.Focused)
					this.FormulaBar.ButtonsEnabled = true;

				this.CacheFormulaTextBoxSelectionInfo();

				this.FormulaTextBoxEditor.TextBox.GotFocus += new EventHandler(FormulaBarTextBox_GotFocus);
				this.FormulaTextBoxEditor.TextBox.LostFocus += new EventHandler(FormulaBarTextBox_LostFocus);
				this.FormulaTextBoxEditor.TextBox.TextChanged += new EventHandler(FormulaBarTextBox_TextChanged);
			}
			else if (editor == this.CellEditor)
			{
				this.DirtyFormulaTextBoxUIElement();
			}
		}

		private void editor_BeforeExitEditMode(object sender, Infragistics.Win.BeforeExitEditModeEventArgs e)
		{
			
		}

		private void editor_AfterExitEditMode(object sender, EventArgs e)
		{
			EmbeddableEditorBase editor = (EmbeddableEditorBase)sender;
			if (editor == this.FormulaTextBoxEditor)
			{
				this.FormulaTextBoxEditor.TextBox.GotFocus -= new EventHandler(FormulaBarTextBox_GotFocus);
				this.FormulaTextBoxEditor.TextBox.LostFocus -= new EventHandler(FormulaBarTextBox_LostFocus);
				this.FormulaTextBoxEditor.TextBox.TextChanged -= new EventHandler(FormulaBarTextBox_TextChanged);
			}
		}

		private void editor_ValueChanged(object sender, EventArgs e)
		{
			if (sender == this.CellEditor)
			{
				this.SpreadsheetEditModeManager.OnEditorTextChanged();

				this.SpreadsheetAreaElement.DirtyChildElements(false);
				this.DirtyFormulaTextBoxUIElement();

				this.Implementation.DirtyCanUndoRedoState();
			}
			else if (sender == this.TabItemEditor)
			{
				// Remeasure the text of the tab item being edited

				TabItemUIElement tabItemUIElem = ((EmbeddableEditorBase)sender).ElementBeingEdited.GetAncestor(typeof(TabItemUIElement)) as TabItemUIElement;

				if (tabItemUIElem != null)
					tabItemUIElem.DirtyTextMeasure(true);
			}
		}

		private void FormulaBarTextBox_TextChanged(object sender, EventArgs e)
		{
			System.Windows.Forms.TextBox textBox = (System.Windows.Forms.TextBox)sender;

			int selectionStart = this.lastFormulaBarTextBoxStateInfo.SelectionStart;
			int selectionLength = this.lastFormulaBarTextBoxStateInfo.SelectionLength;
			string currentText = this.lastFormulaBarTextBoxStateInfo.Text;

			int newSelectionStart = textBox.SelectionStart;
			int newSelectionLength = textBox.SelectionLength;
			string newText = textBox.Text;

			string[] subStrings = SpreadsheetUtilities.SplitString(currentText, new int[] { selectionStart, selectionStart + selectionLength });
			string[] newSubStrings = SpreadsheetUtilities.SplitString(newText, new int[] { newSelectionStart, newSelectionStart + newSelectionLength });

			for (int changeID = 0; changeID < 3; changeID++)
			{
				string subString = subStrings[changeID];
				string newSubString = newSubStrings[changeID];

				if (System.String.Compare(subString, newSubString) != 0)
				{
					switch (changeID)
					{
						case 0: //Text Before Selection has Changed
							{
								//The most likely cases are that the user added or removed one or two characters in front of the selection
								int numCharsAdded = newSubString.Length - subString.Length;

								switch (numCharsAdded)
								{
									case 1:
									case 2:
										{
											//Clear the Range that had been altered in the CellEditor
											SynchCellToFormulaTextBoxSelection(selectionStart, 0);

											//Get the characters that had been added to the FormulaTextBox
											string createdCharacters = newText.Substring(selectionStart, numCharsAdded);

											//Apply these characters to the celleditor
											if (System.Environment.NewLine == createdCharacters)
											{
												this.CellEditor.PerformAction(Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.InsertEnter, false, false);
											}
											else if (createdCharacters.Length == 1)
											{
												System.Windows.Forms.KeyPressEventArgs keyPressEventArgs = new System.Windows.Forms.KeyPressEventArgs(createdCharacters[0]);
												this.CellEditorOwner.RaiseKeyPress(keyPressEventArgs);
											}
											else
											{
												this.CellEditor.SelectedText = createdCharacters;
											}
										}
										break;
									case -2:
									case -1:
										//Select the characters that were removed in front of the selection
										SynchCellToFormulaTextBoxSelection(selectionStart + numCharsAdded, -numCharsAdded);

										//Clear the Range that had been altered in the CellEditor
										this.CellEditor.SelectedText = string.Empty;
										break;
								}
							}
							break;
						case 1: //Text In Selection has Changed
							//Clear the Range that had been altered in the CellEditor
							SynchCellToFormulaTextBoxSelection();

							//Apply the changed text to the celleditor
							this.CellEditor.SelectedText = textBox.Text.Substring(selectionStart, newSelectionStart - selectionStart);
							break;
						case 2:
							{
								//The most likely cases are that the user removed one or two characters after the selection
								int numCharsDeleted = newSubString.Length - subString.Length;

								switch (numCharsDeleted)
								{
									case -2:
									case -1:
										//Get the subsection of text that needs to be cleared from the CellEditor's selection
										SynchCellToFormulaTextBoxSelection(selectionStart, -numCharsDeleted);

										//Clear the Range that had been altered in the CellEditor
										this.CellEditor.SelectedText = string.Empty;
										break;
								}
							}
							break;
					}
				}
			}
			this.CacheFormulaTextBoxSelectionInfo();
		}

		private void FormulaTextBoxEditor_AfterEditorButtonCheckStateChanged(object sender, Win.UltraWinEditors.EditorButtonEventArgs e)
		{
			StateEditorButton stateButton = (StateEditorButton)e.Button;
			this.FormulaBar.Expanded = stateButton.Checked;

			// Set the expand/collapse button image depending on whether the formula bar is expanded.
			if (stateButton.Checked)
				stateButton.Appearance.Image = SpreadsheetUtilities.GetCachedImage(CachedImages.FormulaBar_Collapse);
			else
				stateButton.Appearance.Image = SpreadsheetUtilities.GetCachedImage(CachedImages.FormulaBar_Expand);
		}

		private void formulaTextBoxNativeWindow_BeforeWndProc(object sender, WndProcEventArgs e)
		{
		}

		private void FormulaBarTextBox_LostFocus(object sender, EventArgs e)
		{
			this.FormulaBar.ButtonsEnabled = false;
		}

		private void FormulaBarTextBox_GotFocus(object sender, EventArgs e)
		{
			this.FormulaBar.ButtonsEnabled = true;
		}

		private void Implementation_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			if (e.PropertyName == "IsInEditMode")
			{
				this.DirtyFormulaButtonUIElements();
				this.VerifyNameBoxButtonHotTracking();
			}
			else if(e.PropertyName == "IsFormulaBarVisible")
			{
				this.FormulaBar.Visible = this.Implementation.IsFormulaBarVisible;
			}
			else if(e.PropertyName == "UndoManager")
			{
				this.NotifyPropChange(PropertyIds.UndoManager);
			}
			else if(e.PropertyName == "Workbook")
			{
				this.NotifyPropChange(PropertyIds.Workbook);
			}
		}

		private void NameBoxItems_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
		{
			ValueList nameBoxValueList = this.NameBoxEditorOwner.ValueList;
			System.Collections.Specialized.NotifyCollectionChangedAction action = e.Action;
			switch (action)
			{
				case System.Collections.Specialized.NotifyCollectionChangedAction.Add:
				case System.Collections.Specialized.NotifyCollectionChangedAction.Remove:
				case System.Collections.Specialized.NotifyCollectionChangedAction.Replace:
				case System.Collections.Specialized.NotifyCollectionChangedAction.Move:
				case System.Collections.Specialized.NotifyCollectionChangedAction.Reset:
					nameBoxValueList.ValueListItems.Clear();
					foreach (string item in this.Implementation.NameBoxItems)
					{
						nameBoxValueList.ValueListItems.Add(item);
					}
					this.VerifyNameBoxValueListPreferredSize();
					break;
			}

		}

		private void nameBoxEditor_SelectionChangeCommitted(object sender, System.EventArgs e)
		{
			EditorWithCombo editor = (EditorWithCombo)sender;

			if (editor.IsDroppedDown)
			{
				ModifierKeys modifiers = System.Windows.Forms.Control.ModifierKeys;
				this.Implementation.OnNameBoxValueChanged(editor.CurrentEditText,
					(modifiers & ModifierKeys.Shift) == ModifierKeys.Shift,
					(modifiers & ModifierKeys.Control) == ModifierKeys.Control);
			}
		}
		#endregion //Event Handlers
	} // UltraSpreadsheet
}
